' Runs the pages' SQL on the database that ServerLogin chose and keeps the result
Public Class _Default
    Public sqlSTR As String
    Public sqlDT As DataTable

    Public Sub ExecuteSQLQuery(sqlSTR As String)
        sqlDT = New DataTable
        Dim adapter As New OleDbDataAdapter(sqlSTR, New OleDbConnection(Text.Encoding.UTF8.GetString(Security.MachineKey.Unprotect(HttpServerUtility.UrlTokenDecode(ModCon.cookie_serverConnection.Value)))))
        adapter.Fill(sqlDT)
    End Sub
End Class
