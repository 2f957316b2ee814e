''' <summary>
''' Shows one product's details from the database and lets the user change its barcode and picture.
''' Page_Load splits the "param" query value into brand and item ids, looks up the item's name, then
''' runs one grouped query over every row with that name in that brand and fills the labels from it.
''' The save handler depends on Page_Load having run earlier in the same postback: it updates the
''' barcode on those rows, optionally resizes the uploaded picture and saves it under the barcode's
''' name, then returns to ProductListing.aspx. All SQL runs through ObjBackend: set sqlstr, call
''' ExecuteSQLQuery, then read sqldt, with SqlText and SqlNumber building the literals.
''' </summary>
Public Class ProductDetail
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Declared As Object, so its members are bound at run time, and the different casings sqlstr
    ''' and sqlSTR name the same member.
    ''' </summary>
    Dim ObjBackend As Object = New _Default()

    Private Shared prevPage As String = String.Empty
    Dim param As String
    Dim param_brandId As String
    Dim param_itemId As String
    Dim searched_text As String


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If "param" is absent, QueryString returns Nothing and ToString throws.
        param = Request.QueryString("param").ToString
        ' The param query value must look like "brandId?itemId". Without a "?", index 1 is out
        ' of range and the page throws.
        param_brandId = Split(param, "?")(0)
        param_itemId = Split(param, "?")(1)
        Dim ProductName As String

        ObjBackend.sqlstr = "select item_name from tbl_category_item_file where item_id = '" & SqlText(param_itemId) & "'"
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        ' Rows(0) throws when no item has this id.
        ProductName = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("item_name"))

        ' Rows sharing the item name are merged. Lot numbers and expiry dates are joined with ", "
        ' (lots A1 and B2 give "A1, B2"), and the other columns take their maximum. A non-numeric
        ' brand id becomes NULL, which matches no row, so the Rows(0) reads below throw.
        ObjBackend.sqlstr = "Select MAX(Catg_Name) as 'Brand Name', " & _
                   "Item_Name as 'Product Name', " & _
                   "STRING_AGG(Item_Description, ', ') as 'Lot Number(s)', " & _
                   " max(Item_Barcode) as 'Barcode', " & _
                   "max(Item_Preparation) as 'Preparation', " & _
                   "max(Item_Packaging) as 'Packaging', " & _
                   "STRING_AGG(format(Item_Exp_Date, 'MM/yyyy'), ', ') as 'Exp Date(s)', " & _
                   "max(item_ws_with_or) as 'Special Price', " & _
                   "max(Item_Distribution) as 'Distribution Price', " & _
                   "max(Item_Retail_Price) as 'Retail Price', " & _
                   "max(item_govt_price) as 'Government Price' " &
                   "from TBL_Category_Item_File INNER JOIN TBL_Category_File on TBL_Category_File.Catg_ID = TBL_Category_Item_File.Catg_ID " & _
                   "where TBL_Category_Item_File.Catg_ID = " & SqlNumber(param_brandId) & " and Item_name = '" & SqlText(ProductName) & "' Group by Item_Name"

        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        lbl_brandname.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Brand Name"))
        lbl_productname.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Product Name"))
        lbl_lotnumber.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Lot Number(s)"))

        lbl_preparation.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Preparation"))
        lbl_packaging.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Packaging"))
        lbl_expdate.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Exp Date(s)"))
        ' A NULL price cannot be converted to Double. Otherwise the value is shown with two
        ' decimals, for example 1234.5 as "1,234.50".
        lbl_sp.Text = FormatNumber(Convert.ToDouble(ObjBackend.sqldt.Rows(0).Item("Special Price")), 2)
        lbl_dp.Text = FormatNumber(Convert.ToDouble(ObjBackend.sqldt.Rows(0).Item("Distribution Price")), 2)
        lbl_rp.Text = FormatNumber(Convert.ToDouble(ObjBackend.sqldt.Rows(0).Item("Retail Price")), 2)
        lbl_gp.Text = FormatNumber(Convert.ToDouble(ObjBackend.sqldt.Rows(0).Item("Government Price")), 2)

        ' The comparison is exact, so a joined list such as "01/2040, 05/2026" is left as it is.
        If lbl_expdate.Text = "01/2040" Then
            lbl_expdate.Text = "-"
        End If
        ' Contains is case-sensitive and checks the whole joined list, so one matching lot blanks
        ' the whole field.
        If lbl_lotnumber.Text.Contains("WELVATRA") Then
            lbl_lotnumber.Text = "-"
        End If

        ' Retain the Barcode value on textbox
        txt_barcode.Attributes.Add("value", Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Barcode")))

        ' The picture URL uses the same barcode-based file name that btn_save_Click writes.
        product_img.ImageUrl = "/Product_Images/" & Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Barcode")) & ".jpg"

        ' A barcode of "0", which the save handler stores for an empty box, hides the picture row.
        If Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Barcode")) = "0" Then
            tr_picture.Attributes.Add("style", "display:none")
        End If
    End Sub


    Protected Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        If txt_barcode.Text = "" Then
            txt_barcode.Text = "0"
        End If
        ' Page_Load has already run on this postback, so param_brandId and the product name label are
        ' filled. Every row grouped on the page gets the same barcode.
        ObjBackend.sqlSTR = "UPDATE TBL_CATEGORY_ITEM_FILE set Item_BarCode ='" & SqlText(txt_barcode.Text) & "' where Item_Name = '" & SqlText(lbl_productname.Text) & "' and Catg_ID =" & SqlNumber(param_brandId)
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        Session("ProductListing_Redirect") = True
        Dim msg As String = "Product Detail Record has been Updated!"

        ' The barcode update above is already committed, so it stays even if saving the image
        ' fails below.
        If fileupload_productImg.HasFile Then
            Dim imagePath As String = String.Empty
            Dim bitMap As Drawing.Bitmap = Nothing
            Try
                ' The image is bounded to 710x630 and keeps its shape.
                bitMap = Resize_Image(fileupload_productImg.PostedFile.InputStream, 710, 630)
                Dim imageFolder As String = System.IO.Path.GetFullPath(Server.MapPath("/Product_Images/"))
                ' The trailing separator keeps the prefix check below from matching a sibling
                ' folder such as "Product_Images2".
                If Not imageFolder.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                    imageFolder &= System.IO.Path.DirectorySeparatorChar
                End If
                imagePath = System.IO.Path.GetFullPath(System.IO.Path.Combine(imageFolder, txt_barcode.Text & ".jpg"))
                ' If the barcode text resolves outside the folder, nothing is saved, yet the page
                ' still redirects.
                If imagePath.StartsWith(imageFolder, StringComparison.OrdinalIgnoreCase) Then
                    bitMap.Save(imagePath, System.Drawing.Imaging.ImageFormat.Jpeg)
                End If
            Catch ex As Exception
                Response.Write("Error occured: " & ex.Message)
                ' The page shows the error instead of going back to the list
                Return
            Finally
                ' This runs on the error Return path too, so the bitmap is always released.
                If bitMap IsNot Nothing Then
                    bitMap.Dispose()
                End If
            End Try
        End If

        Response.Redirect("ProductListing.aspx")
    End Sub


    Protected Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Session("ProductListing_Redirect") = True
        Response.Redirect("ProductListing.aspx")
    End Sub


    ''' <summary>
    ''' Does the same as btn_cancel_Click.
    ''' </summary>
    Protected Sub btn_back_Click(sender As Object, e As EventArgs) Handles btn_back.Click
        Session("ProductListing_Redirect") = True
        Response.Redirect("ProductListing.aspx")
    End Sub

    Protected Sub txt_barcode_TextChanged(sender As Object, e As EventArgs) Handles txt_barcode.TextChanged
    End Sub

    ''' <summary>
    ''' An image already inside the bounds keeps its size. For example, 500x400 has ratio 1.25,
    ''' which is above 710/630≈1.127, and its width of 500 is not above 710, so neither branch runs.
    ''' </summary>
    Private Function Resize_Image(streamImage As System.IO.Stream, maxWidth As Integer, maxHeight As Integer) As System.Drawing.Bitmap
        Dim bmpImage As New System.Drawing.Bitmap(streamImage)
        Dim intWidth, intHeight As Integer
        Dim dblRatio As Double
        intWidth = bmpImage.Width
        intHeight = bmpImage.Height
        dblRatio = bmpImage.Width / bmpImage.Height
        ' The ratio is Double. Images taller in shape than the bounds are capped by height and wider ones
        ' by width. For example, 1000x2000 becomes 315x630, and 2000x1000 becomes 710x355.
        If dblRatio <= maxWidth / maxHeight AndAlso bmpImage.Height > maxHeight Then
            intHeight = maxHeight
            ' Assigning the Double product to an Integer rounds to the nearest whole number.
            intWidth = intHeight * dblRatio
        ElseIf dblRatio > maxWidth / maxHeight AndAlso bmpImage.Width > maxWidth Then
            intWidth = maxWidth
            intHeight = intWidth / dblRatio
        End If
        Dim resized As New System.Drawing.Bitmap(bmpImage, intWidth, intHeight)
        ' Only the source bitmap is disposed here. The caller owns and disposes the returned one.
        bmpImage.Dispose()
        Return resized
    End Function

    Protected Sub btn_print_Click(sender As Object, e As EventArgs) Handles btn_print.Click
        ' Builds the target's param in the same "?"-separated form this page reads: barcode, then
        ' quantity.
        Response.Redirect("GeneratedBarcode.aspx?param=" & txt_barcode.Text & "?" & txt_barcodeQuantity.Value)
    End Sub

    ' Quoted text for a SQL string literal
    Private Function SqlText(value As String) As String
        ' Doubles each quote, so it's becomes it''s. The caller adds the surrounding quotes.
        Return Replace(value, "'", "''")
    End Function

    ' Whole number for a SQL statement, NULL when the value is not a number
    Private Function SqlNumber(value As String) As String
        Dim number As Long
        If Long.TryParse(value, number) Then
            ' Invariant culture keeps group separators out of the output. TryParse accepts
            ' surrounding spaces, so " 12" gives "12", while "12a" gives NULL.
            Return number.ToString(Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function
End Class
