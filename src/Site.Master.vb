Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Security.AntiXss
Imports System.Web.Security
Imports System.Web

''' <summary>
''' Master page that binds view state to a per-browser token cookie. Page_Init reuses or creates the
''' token and sets it as ViewStateUserKey. The PreLoad handler stores the token and user name in
''' view state on a first request and checks both on postbacks.
''' </summary>
Public Class SiteMaster
    Inherits MasterPage
    ''' <summary>
    ''' Used both as the cookie name and as a view state key.
    ''' </summary>
    Private Const AntiXsrfTokenKey As String = "__AntiXsrfToken"
    Private Const AntiXsrfUserNameKey As String = "__AntiXsrfUserName"
    Private _antiXsrfTokenValue As String
    Public server_string As String = ModCon.cookie_serverName.Value
    Public version_web As String = "2023.02.02"

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The code below helps to protect against XSRF attacks
        Dim requestCookie = Request.Cookies(AntiXsrfTokenKey)
        Dim requestCookieGuidValue As Guid
        ' A cookie is reused only if it parses as a GUID, so a missing or malformed cookie gets a
        ' new token.
        If requestCookie IsNot Nothing AndAlso [Guid].TryParse(requestCookie.Value, requestCookieGuidValue) Then
            ' Use the Anti-XSRF token from the cookie
            _antiXsrfTokenValue = requestCookie.Value
            ' ViewStateUserKey makes view state validation depend on the token, so view state made
            ' under another token is rejected.
            Page.ViewStateUserKey = _antiXsrfTokenValue
        Else
            ' Generate a new Anti-XSRF token and save to the cookie
            _antiXsrfTokenValue = Guid.NewGuid().ToString("N")
            Page.ViewStateUserKey = _antiXsrfTokenValue

            ' HttpOnly keeps client script from reading the token.
            Dim responseCookie As New HttpCookie(AntiXsrfTokenKey) With {
                 .HttpOnly = True,
                 .Value = _antiXsrfTokenValue
            }
            ' The cookie is marked Secure only when forms authentication requires SSL and this
            ' request is secure.
            If FormsAuthentication.RequireSSL And Request.IsSecureConnection Then
                responseCookie.Secure = True
            End If
            Response.Cookies.[Set](responseCookie)
        End If

        ' PreLoad runs after Init, so the handler sees the token already set.
        AddHandler Page.PreLoad, AddressOf master_Page_PreLoad
    End Sub

    Private Sub master_Page_PreLoad(sender As Object, e As System.EventArgs)
        If Not IsPostBack Then
            ' Set Anti-XSRF token
            ViewState(AntiXsrfTokenKey) = Page.ViewStateUserKey
            ' An anonymous user is stored as an empty string so that the comparison on postback
            ' matches.
            ViewState(AntiXsrfUserNameKey) = If(Context.User.Identity.Name, [String].Empty)
        Else
            ' Validate the Anti-XSRF token
            If DirectCast(ViewState(AntiXsrfTokenKey), String) <> _antiXsrfTokenValue Or DirectCast(ViewState(AntiXsrfUserNameKey), String) <> If(Context.User.Identity.Name, [String].Empty) Then
                ' Raised when either the token or the user name differs, for example after the
                ' signed-in user changes between two postbacks.
                Throw New InvalidOperationException("Validation of Anti-XSRF token failed.")
            End If
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

End Class
