' The stand-in's database file behind the site under test, seeded once from seed.sql; the tests run one at a time
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Site
    Private ReadOnly DatabaseFile As String = Path.Combine(Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_DATA"), "SaleInv_DB.db")
    Private seeded As Boolean

    ' A browser that chose this machine's server on ServerLogin, with the seeded rows behind it
    Public Function LoggedIn() As Browser
        Dim browser As Browser = New Browser().Open("ServerLogin.aspx").Click("btn_login", ("txt_serverName", "localhost"))
        If Not seeded Then
            ' the site makes the database on its first query
            browser.Open("StockMonitoring.aspx").PostBack("txt_search", "", ("txt_search", "-"))
            Execute(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "seed.sql")))
            seeded = True
        End If
        Return browser
    End Function

    Public Sub Execute(sql As String)
        Using connection As New SqliteConnection("Data Source=" & DatabaseFile), command As New SqliteCommand(sql, connection)
            connection.Open()
            command.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Scalar(sql As String) As String
        Using connection As New SqliteConnection("Data Source=" & DatabaseFile), command As New SqliteCommand(sql, connection)
            connection.Open()
            Return Convert.ToString(command.ExecuteScalar())
        End Using
    End Function
End Module
