Public Class ServerLogin
    Inherits System.Web.UI.Page

    Protected Sub btn_login_Click(sender As Object, e As EventArgs) Handles btn_login.Click
        ' URL-encoded, since a browser ends a cookie's value at its first ";"
        ModCon.cookie_serverConnection.Value = HttpUtility.UrlEncode("Provider=SQLOLEDB;Data Source=" & txt_serverName.Text & "; Network=" & txt_serverName.Text & ", 1433; Initial Catalog=SaleInv_DB; User Id =YOUR_USER_ID; Password='YOUR_PASSWORD';")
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
