Public Class ServerLogin
    Inherits System.Web.UI.Page

    Protected Sub btn_login_Click(sender As Object, e As EventArgs) Handles btn_login.Click
        ' The server name goes in as one value, quoted where it needs it. The string holds the database
        ' credentials, so its cookie carries it encrypted and signed; _Default reads it back.
        Dim server As New Common.DbConnectionStringBuilder()
        server("Data Source") = txt_serverName.Text
        server("Network") = txt_serverName.Text & ", 1433"
        ModCon.cookie_serverConnection.Value = HttpServerUtility.UrlTokenEncode(Security.MachineKey.Protect(Text.Encoding.UTF8.GetBytes("Provider=SQLOLEDB;" & server.ConnectionString & "; Initial Catalog=SaleInv_DB; User Id =YOUR_USER_ID; Password='YOUR_PASSWORD';")))
        ModCon.cookie_serverConnection.Expires = DateTime.Now().AddDays(30)
        Response.Cookies.Add(ModCon.cookie_serverConnection)

        ModCon.cookie_serverName.Value = txt_serverName.Text
        ModCon.cookie_serverName.Expires = DateTime.Now().AddDays(30)
        Response.Cookies.Add(ModCon.cookie_serverName)
        Response.Redirect("Default.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txt_serverName.Attributes.Add("value", ModCon.cookie_serverName.Value)
    End Sub
End Class
