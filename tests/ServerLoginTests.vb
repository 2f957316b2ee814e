''' <summary>
''' Checks ServerLogin: a localhost login lands on Default with its menu links and keeps the server,
''' and a post without the browser's cookies fails.
''' </summary>
Public Class ServerLoginTests
    <Fact>
    Public Sub LoginRemembersTheServerAndGoesHome()
        Dim browser As Browser = New Browser().Open("ServerLogin.aspx").Click("btn_login", ("txt_serverName", "localhost"))

        Assert.Equal("/Default.aspx", browser.Address.AbsolutePath)
        ' The connection cookie holds MachineKey-protected text, so this plain text must not show
        ' in it.
        Assert.DoesNotContain("YOUR_PASSWORD", browser.Cookie("serverConnection"))
        Assert.Contains("Server: localhost | Version: 2023.02.02", browser.Page)
        For Each page In {"Default", "ServerLogin", "ProductListing", "StockMonitoring", "OrderMonitoring", "PhysicalCount"}
            Assert.Contains("href=""" & page & ".aspx""", browser.Page)
        Next
        Assert.Equal("localhost", browser.Open("ServerLogin.aspx").Input("txt_serverName"))
    End Sub

    <Fact>
    Public Sub APostBackWithoutThePagesAntiXsrfCookieFails()
        Dim page As Browser = New Browser().Open("ServerLogin.aspx")
        ' The stranger posts the same form with none of the first browser's cookies, so Send's
        ' status assert throws.
        Dim stranger As New Browser With {.Page = page.Page, .Address = page.Address}

        Assert.ThrowsAny(Of Exception)(Sub() stranger.Click("btn_login", ("txt_serverName", "localhost")))
    End Sub
End Class
