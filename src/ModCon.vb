' The cookies that hold the chosen database server: the ones the browser sent with this request,
' else fresh ones, the same objects for the whole request
Public Module ModCon
    Public ReadOnly Property cookie_serverConnection As HttpCookie
        Get
            Return RequestCookie("serverConnection")
        End Get
    End Property

    Public ReadOnly Property cookie_serverName As HttpCookie
        Get
            Return RequestCookie("serverName")
        End Get
    End Property

    Private Function RequestCookie(name As String) As HttpCookie
        Dim context As HttpContext = HttpContext.Current
        Dim cookie As HttpCookie = context.Items(name)
        If cookie Is Nothing Then
            cookie = If(context.Request.Cookies(name), New HttpCookie(name))
            context.Items(name) = cookie
        End If
        Return cookie
    End Function
End Module
