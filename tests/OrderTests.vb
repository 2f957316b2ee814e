''' <summary>
''' Checks OrderMonitoring on the seeded rows: a txt_search postback fills the grid, selecting its
''' first row shows that order's labels and lines, and btn_back brings the search back with its
''' text.
''' </summary>
Public Class OrderTests
    <Fact>
    Public Sub NumberSearchSelectShowsTheOrderAndBackShowsTheSearchAgain()
        Dim browser As Browser = LoggedIn().Open("OrderMonitoring.aspx").PostBack("txt_search", "", ("txt_search", "5001"))
        ' The indexed Where keeps columns 1, 3, 5 and 7 of the only row.
        Assert.Equal({"5001", "Mercy Hospital", "12,345.5", "Delivered"}, browser.Rows().Single().Where(Function(cell, column) {1, 3, 5, 7}.Contains(column)))

        browser.PostBack("grdview", "Select$0")
        Assert.Equal({"5001", "Mercy Hospital", "1 Main St", "PO-77 net 30", "Sale", "12,345.5"},
                     {"lbl_orderNo", "lbl_name", "lbl_address", "lbl_terms", "lbl_orderType", "lbl_orderTotal"}.Select(AddressOf browser.Text))
        Assert.Equal({"Paracetamol 500mg 10 1,505", "Vitamin C 2 150"}, browser.Rows().Select(Function(line) line(1) & " " & line(4) & " " & line(7)))

        browser.Click("btn_back")
        Assert.Equal("5001", browser.Input("txt_search"))
        Assert.Equal("5001", browser.Rows().Single()(1))
    End Sub

    <Fact>
    Public Sub TextSearchFindsClientReceiptNoteAndTermsWithPendingWhereNoStatus()
        Dim rows As String()() = LoggedIn().Open("OrderMonitoring.aspx").PostBack("txt_search", "", ("txt_search", "ward")).Rows()

        ' Column 7 reads Pending for order 5003, the row without a status.
        Assert.Equal({"5003 Pending", "5004 Delivered", "5005 Delivered"}, rows.Select(Function(row) row(1) & " " & row(7)))
    End Sub
End Class
