' Stand-in for SQL Server and its OLE DB provider, compiled into the site off Windows, where neither can be had.
' It plays a SQL Server on this machine: "Data Source" must name it, and "Initial Catalog" names a SQLite file
' <catalog>.db in the folder that the SQLSERVER_STANDIN_DATA setting gives (else the site's App_Data), made from
' the site's App_Data/<catalog>.sql when missing. The T-SQL is handed on to SQLite, adapted where SQLite lacks it.
Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Friend ReadOnly ConnectionString As String

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private Shared ReadOnly creating As New Object
        Private ReadOnly sql As String
        Private ReadOnly connection As OleDbConnection

        Shared Sub New()
            For Each sqlFunction In {GetType(SqlFormat), GetType(SqlConcat), GetType(SqlLeft), GetType(SqlStringAgg),
                                     GetType(SqlMonth), GetType(SqlDay), GetType(SqlYear)}
                SqliteFunction.RegisterFunction(sqlFunction)
            Next
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            sql = selectCommandText
            connection = selectConnection
        End Sub

        Public Function Fill(dataTable As DataTable) As Integer
            Using sqlite As New SqliteConnection("Data Source=" & DatabaseFile())
                sqlite.Open()
                Using adapter As New SqliteDataAdapter(ToSqlite(sql), sqlite)
                    Return adapter.Fill(dataTable)
                End Using
            End Using
        End Function

        ' The SQLite file of the connection's catalog, made from its schema when missing
        Private Function DatabaseFile() As String
            Dim settings As New Common.DbConnectionStringBuilder With {.ConnectionString = connection.ConnectionString}
            Dim server As Object = Nothing
            settings.TryGetValue("Data Source", server)
            If Not {"localhost", "127.0.0.1", ".", "(local)", Environment.MachineName}.Contains(Convert.ToString(server), StringComparer.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("SQL Server does not exist or access denied: '" & Convert.ToString(server) & "'")
            End If
            Dim catalog As String = settings("Initial Catalog")
            Dim appData As String = IO.Path.Combine(Web.HttpRuntime.AppDomainAppPath, "App_Data")
            Dim file As String = IO.Path.Combine(If(Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_DATA"), appData), catalog & ".db")
            SyncLock creating
                If Not IO.File.Exists(file) Then
                    Dim schema As String = IO.File.ReadAllText(IO.Path.Combine(appData, catalog & ".sql"))
                    Using sqlite As New SqliteConnection("Data Source=" & file)
                        sqlite.Open()
                        Using command As New SqliteCommand(schema, sqlite)
                            command.ExecuteNonQuery()
                        End Using
                    End Using
                End If
            End SyncLock
            Return file
        End Function

        ' T-SQL's TOP n, "+" between strings and left( (a keyword to SQLite) in SQLite's words; string literals stay
        Private Shared Function ToSqlite(tsql As String) As String
            Dim limit As String = ""
            Dim sqlite As String = Text.RegularExpressions.Regex.Replace(tsql, "'[^']*'|\+|\bleft\s*\(|\btop\s+(\d+)",
                Function(token)
                    If token.Value.StartsWith("'") Then Return token.Value
                    If token.Value = "+" Then Return "||"
                    If token.Groups(1).Success Then
                        limit = " LIMIT " & token.Groups(1).Value
                        Return ""
                    End If
                    Return "LEFT_TEXT("
                End Function, Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return sqlite & limit
        End Function
    End Class

    ' FORMAT(value, format) with a .NET format string: a date held as text, else a number
    <SqliteFunction(Name:="FORMAT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class SqlFormat
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            If TypeOf args(0) Is String Then
                Return Date.Parse(args(0), Globalization.CultureInfo.InvariantCulture).ToString(args(1), Globalization.CultureInfo.InvariantCulture)
            End If
            Return Convert.ToDecimal(args(0)).ToString(args(1), Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    ' CONCAT(values...), NULL as empty text
    <SqliteFunction(Name:="CONCAT", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Public Class SqlConcat
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            Return String.Concat(args.Select(Function(value) Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)))
        End Function
    End Class

    ' LEFT(text, n)
    <SqliteFunction(Name:="LEFT_TEXT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class SqlLeft
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Left(Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture), Convert.ToInt32(args(1)))
        End Function
    End Class

    ' STRING_AGG(text, separator): the group's texts, NULLs left out, joined by the separator
    <SqliteFunction(Name:="STRING_AGG", Arguments:=2, FuncType:=FunctionType.Aggregate)>
    Public Class SqlStringAgg
        Inherits SqliteFunction

        Public Overrides Sub [Step](args() As Object, stepNumber As Integer, ByRef contextData As Object)
            If IsDBNull(args(0)) Then Return
            contextData = If(contextData Is Nothing, "", contextData & Convert.ToString(args(1))) & Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture)
        End Sub

        Public Overrides Function Final(contextData As Object) As Object
            Return If(contextData, DBNull.Value)
        End Function
    End Class

    ' MONTH(date), DAY(date) and YEAR(date): the part of a date held as text
    Public MustInherit Class SqlDatePart
        Inherits SqliteFunction

        Protected MustOverride Function Part(value As Date) As Integer

        Public Overrides Function Invoke(args() As Object) As Object
            Return If(IsDBNull(args(0)), DBNull.Value, CObj(Part(Date.Parse(args(0), Globalization.CultureInfo.InvariantCulture))))
        End Function
    End Class

    <SqliteFunction(Name:="MONTH", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class SqlMonth
        Inherits SqlDatePart

        Protected Overrides Function Part(value As Date) As Integer
            Return value.Month
        End Function
    End Class

    <SqliteFunction(Name:="DAY", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class SqlDay
        Inherits SqlDatePart

        Protected Overrides Function Part(value As Date) As Integer
            Return value.Day
        End Function
    End Class

    <SqliteFunction(Name:="YEAR", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class SqlYear
        Inherits SqlDatePart

        Protected Overrides Function Part(value As Date) As Integer
            Return value.Year
        End Function
    End Class
End Namespace
