''' <summary>
''' Checks the product pages on the seeded rows: the listing search, ProductDetail opened from a
''' selected row, its barcode save, picture upload and label printing, and the stock search, with
''' saves read back through Scalar.
''' </summary>
Public Class ProductTests
    <Fact>
    Public Sub SearchListsTheProductsAndSelectOpensOne()
        Dim browser As Browser = LoggedIn().Open("ProductListing.aspx").PostBack("txt_search", "", ("txt_search", "paracetamol"))
        Assert.Equal({"Select", "10", "Acme", "Paracetamol 500mg"}, browser.Rows().Single())

        browser.PostBack("grdview", "Select$0")
        ' Selecting the row opens the detail with a param of three '?'-separated parts, the last
        ' one empty.
        Assert.Equal("/ProductDetail.aspx?param=10?100?", browser.Address.PathAndQuery)
        Assert.Equal({"Acme", "Paracetamol 500mg", "LOT-A1, LOT-A2", "03/2027, 05/2028", "100.00", "120.00", "150.50", "110.00"},
                     {"lbl_brandname", "lbl_productname", "lbl_lotnumber", "lbl_expdate", "lbl_sp", "lbl_dp", "lbl_rp", "lbl_gp"}.Select(AddressOf browser.Text))
        Assert.Equal("4800001", browser.Input("txt_barcode"))

        ' shown as "Mom's Ferrous &amp; Folic"
        browser.Open("ProductListing.aspx").PostBack("txt_search", "", ("txt_search", "ferrous")).PostBack("grdview", "Select$0")
        ' A name holding a quote and an ampersand still selects, here reaching item 150.
        Assert.Equal("/ProductDetail.aspx?param=10?150?", browser.Address.PathAndQuery)
    End Sub

    <Fact>
    Public Sub SaveWritesTheBarcodeToThatProductOfThatBrandAndShowsTheSearchAgain()
        Dim browser As Browser = LoggedIn().Open("ProductListing.aspx").PostBack("txt_search", "", ("txt_search", "amoxicillin"))
        Assert.Equal({"10", "12"}, browser.Rows().Select(Function(row) row(1)))

        browser.PostBack("grdview", "Select$0").Click("btn_save", ("txt_barcode", "4800119"))
        ' Items 110 and 111 take the saved barcode while 112 keeps 4800112.
        Assert.Equal("4800119,4800119,4800112", Scalar("select group_concat(Item_Barcode) from TBL_Category_Item_File where Item_ID in (110, 111, 112)"))
        ' After saving, the listing comes back with the search text and its two rows.
        Assert.Equal("/ProductListing.aspx", browser.Address.AbsolutePath)
        Assert.Equal("amoxicillin", browser.Input("txt_search"))
        Assert.Equal(2, browser.Rows().Length)
    End Sub

    <Fact>
    Public Sub SaveStoresAnUploadedPictureResizedUnderTheBarcode()
        ' Ticks give a barcode no earlier run used, so the picture found under it can only come
        ' from this save.
        Dim barcode As String = DateTime.UtcNow.Ticks.ToString()
        Dim browser As Browser = LoggedIn().Open("ProductDetail.aspx?param=10?130?").Click("btn_save", ("txt_barcode", barcode), ("fileupload_productImg", BitmapFile(1400, 700)))

        Dim jpeg As Byte() = browser.Download("/Product_Images/" & barcode & ".jpg")
        ' A baseline JPEG's frame header starts with the marker FF C0; height follows at offsets 5
        ' and 6 and width at 7 and 8, both big-endian.
        Dim frame As Integer = Enumerable.Range(0, jpeg.Length - 1).First(Function(i) jpeg(i) = &HFF AndAlso jpeg(i + 1) = &HC0)
        ' The 1400×700 upload comes back 710×355, its 2:1 shape kept.
        Assert.Equal((710, 355), (jpeg(frame + 7) * 256 + jpeg(frame + 8), jpeg(frame + 5) * 256 + jpeg(frame + 6)))
    End Sub

    <Fact>
    Public Sub PrintShowsTheAskedNumberOfLabelsOfTheBarcode()
        Dim browser As Browser = LoggedIn().Open("ProductDetail.aspx?param=10?100?").Click("btn_print", ("txt_barcodeQuantity", "3"))

        Dim labels = Regex.Matches(browser.Page, "<img src=""data:image/svg\+xml;base64,([^""]+)""")
        Assert.Equal(3, labels.Count)
        For Each label As Match In labels
            Dim svg As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(label.Groups(1).Value))
            ' The SVG's rects are laid back into a row of modules as wide as its viewBox, so
            ' Code128Reader reads the label as one scan line.
            Dim bars As New ZXing.Common.BitArray(CInt(Regex.Match(svg, "viewBox=""0 0 (\d+)").Groups(1).Value))
            For Each bar As Match In Regex.Matches(svg, "<rect x=""(\d+)"" y=""0"" width=""(\d+)""")
                ' setRange's end is exclusive, so x plus width marks exactly the bar.
                bars.setRange(CInt(bar.Groups(1).Value), CInt(bar.Groups(1).Value) + CInt(bar.Groups(2).Value))
            Next
            Assert.Equal("4800001", New ZXing.OneD.Code128Reader().decodeRow(0, bars, Nothing).Text)
        Next
    End Sub

    <Fact>
    Public Sub StockSearchSumsTheQuantityAndShowsOneLotALine()
        Dim browser As Browser = LoggedIn().Open("StockMonitoring.aspx").PostBack("txt_search", "", ("txt_search", "paracetamol"))

        Assert.Equal({"Paracetamol 500mg Acme", "12 Box", "L: LOT-A1 E: 03/2027 (5), L: LOT-A2 E: 05/2028 (7)"}, browser.Rows().Single())
        ' Rows strips tags, so the line break between lots is checked in the raw page.
        Assert.Contains("(5),</br> L: LOT-A2", browser.Page)
    End Sub

    <Fact>
    Public Sub SearchTakesABarcodeWholeOnly()
        Dim browser As Browser = LoggedIn().Open("ProductListing.aspx")

        Assert.Equal("Paracetamol 500mg", browser.PostBack("txt_search", "", ("txt_search", "4800001")).Rows().Single()(3))
        Assert.Empty(browser.PostBack("txt_search", "", ("txt_search", "480000")).Rows())
    End Sub

    <Fact>
    Public Sub DetailHidesWelvatraLotsThe2040ExpiryAndThePictureOfBarcodeZero()
        Dim browser As Browser = LoggedIn().Open("ProductDetail.aspx?param=11?102?")

        Assert.Equal({"-", "-"}, {browser.Text("lbl_lotnumber"), browser.Text("lbl_expdate")})
        Assert.Contains("id=""ctl00_MainContent_tr_picture"" style=""display:none""", browser.Page)
    End Sub

    <Fact>
    Public Sub AnEmptyBarcodeIsSavedAsZero()
        LoggedIn().Open("ProductDetail.aspx?param=10?120?").Click("btn_save", ("txt_barcode", ""))

        Assert.Equal("0", Scalar("select Item_Barcode from TBL_Category_Item_File where Item_ID = 120"))
    End Sub

    ' A black 24-bit BMP picture: "BM", file size, pixels offset, header size, width, height, planes, bits
    Private Shared Function BitmapFile(width As Integer, height As Integer) As Byte()
        ' A 54-byte header, then rows of 3 bytes a pixel padded to a multiple of 4: for 1400×700,
        ' 4200 bytes a row and 2,940,054 in all; the -1 is there because VB's bound is the last
        ' index.
        Dim bmp(54 + ((width * 3 + 3) \ 4) * 4 * height - 1) As Byte
        ' Each value is written as 4 bytes, so order matters: the size at 2 overwrites the
        ' signature's upper bytes, and bits at 28 overwrite those of planes; unlisted bytes stay
        ' 0, giving no compression and black pixels.
        For Each field In {(0, &H4D42), (2, bmp.Length), (10, 54), (14, 40), (18, width), (22, height), (26, 1), (28, 24)}
            BitConverter.GetBytes(field.Item2).CopyTo(bmp, field.Item1)
        Next
        Return bmp
    End Function
End Class
