''' <summary>
''' Checks the physical count pages on the seeded count 900: listing counts by date, the detail's
''' item list and its search, and the edit page, whose saves are read back straight from the
''' database file with Scalar.
''' </summary>
Public Class PhysicalCountTests
    <Fact>
    Public Sub DateListsItsCountsWithTheCounterAndSelectOpensOne()
        ' The date goes as yyyy-MM-dd, the value an HTML5 date input posts.
        Dim browser As Browser = LoggedIn().Open("PhysicalCount.aspx").Click("btn_submit", ("dt_dateOfInventory", "2026-12-15"))
        Assert.Equal({"900", "December count", "Cruz, Ana B"}, browser.Rows().Single().Where(Function(cell, column) {1, 2, 4}.Contains(column)))

        browser.PostBack("grdview", "Select$0")
        Assert.Equal("December count", browser.Text("physcount_name"))
    End Sub

    <Fact>
    Public Sub DetailShowsAllItemsASearchNarrowsThemAndSelectOpensOne()
        Dim browser As Browser = LoggedIn().Open("PhysicalCountDetail.aspx?param=900").Click("btn_show")
        Assert.Equal({"140", "141", "100", "102"}, browser.Rows().Select(Function(row) row(1)))

        browser.PostBack("txt_search", "", ("txt_search", "vitamin"))
        Assert.Equal("102", browser.Rows().Single()(1))

        browser.PostBack("grdview", "Select$0")
        ' The edit page's param holds the item ID, then the count ID, split by '?'.
        Assert.Equal("/PhysicalCountEdit.aspx?param=102?900", browser.Address.PathAndQuery)
        Assert.Equal({"Vitamin C", "3 Bottle"}, {browser.Text("lbl_productName"), browser.Text("lbl_systemCount")})
    End Sub

    <Fact>
    Public Sub SaveWritesTheCountAndTheBarcodeAndSendsTheBrowserBackToTheDetail()
        Dim browser As Browser = LoggedIn().Open("PhysicalCountEdit.aspx?param=140?900").Click("btn_save", ("txt_physicalCount", "6"), ("txt_barcode", "4800149"))

        ' Scalar runs on SQLite itself, so || joins the texts here, not T-SQL's +.
        Assert.Equal("6 YES", Scalar("select P_Counts || ' ' || P_Remarks from TBL_Physical_Count_Details where P_ID = 900 and Item_ID = 140"))
        Assert.Equal("4800149", Scalar("select Item_Barcode from TBL_Category_Item_File where Item_ID = 140"))
        Assert.Contains("alert('Physical Count Record has been Updated!');window.location='PhysicalCountDetail.aspx?param=900';", browser.Page)
    End Sub

    <Fact>
    Public Sub AChangedBarcodeIsWrittenAtOnceAndAnEmptyCountIsSavedAsZero()
        ' Posting back txt_barcode alone writes the barcode, while the still-empty P_Remarks shows
        ' the count row is not yet saved.
        Dim browser As Browser = LoggedIn().Open("PhysicalCountEdit.aspx?param=141?900").PostBack("txt_barcode", "", ("txt_barcode", "4800148"))
        Assert.Equal("4800148", Scalar("select Item_Barcode from TBL_Category_Item_File where Item_ID = 141"))
        Assert.Equal("", Scalar("select P_Remarks from TBL_Physical_Count_Details where P_ID = 900 and Item_ID = 141"))

        ' An empty count is stored as 0, and the save sets P_Remarks to YES.
        browser.Click("btn_save", ("txt_physicalCount", ""))
        Assert.Equal("0 YES", Scalar("select P_Counts || ' ' || P_Remarks from TBL_Physical_Count_Details where P_ID = 900 and Item_ID = 141"))
    End Sub
End Class
