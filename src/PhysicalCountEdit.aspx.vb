Imports System.Drawing
Imports System.Drawing.Imaging

''' <summary>
''' Page for editing one item of a physical count. Page_Load fills the labels and textboxes from the
''' database, and the button and textbox handlers write the changes back or move to other pages.
''' </summary>
Public Class PhysicalCountEdit
    Inherits System.Web.UI.Page

    '************************
    ' DEFINE CLASS VARIABLES
    '************************
    '----------
    ' Pointers
    '----------
    Dim ObjBackend As Object = New _Default

    '--------------
    ' Passed Value
    '--------------
    Protected param_itemId As String
    ''' <summary>
    ''' Page_Load sets both IDs on every request, postbacks included, before any click handler runs,
    ''' so the handlers below can rely on them.
    ''' </summary>
    Protected param_physicalCountId As String
    Protected temp_placeholder As String
    Protected param_searchText As String

    ''' <summary>
    ''' There is no IsPostBack check, so each postback re-runs the query and overwrites the labels
    ''' before the event handlers read them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'retrieve passed value from query string
        Dim param As String = Request.QueryString("param").ToString
        ' The param is expected as "itemId?physicalCountId"; for example "123?45" gives item 123
        ' in count 45. With no "?" the index 1 access throws, and a missing param throws on
        ' ToString.
        Dim splitArray() As String = Split(param, "?")

        param_itemId = splitArray(0)
        param_physicalCountId = splitArray(1)

        '--------------------------------------
        ' Gather record to display to TEXTBOXES
        '--------------------------------------
        ObjBackend.sqlSTR = "SELECT TBL_Category_Item_File.Catg_id as 'Brand_ID', TBL_Category_Item_File.Item_Id as 'ID', TBL_Category_Item_File.ITEM_NAME as 'Product Name', TBL_Category_File.Catg_Name as 'Brand_Name', " _
                 & "CASE " _
                 & "WHEN " _
                 & "left(TBL_Category_Item_File.Item_Description, 4) = 'WELVATRA' then '-' " _
                 & "ELSE " _
                 & "TBL_Category_Item_File.Item_Description  " _
                 & "END AS 'Lot No.', " _
                 & "REPLACE(Format(TBL_Category_Item_File.Item_Exp_Date, 'MM/yyyy'), '01/2040', '-') as 'Exp. Date', " _
                 & "CONCAT(Total_QTY, ' ', TBL_Category_Item_File.item_packaging) as 'Sys. Count', " _
                 & " P_Counts as 'Phys. Count', " _
                 & "TBL_Category_Item_File.item_packaging  as 'Packaging', " _
                 & "month(Item_exp_date) as 'Exp_Month', " _
                 & "day(item_exp_date) as 'Exp_Day', " _
                 & "year(item_exp_date) as 'Exp_Year', " _
                 & "Item_barcode as 'Barcode' " _
                 & " FROM TBL_Physical_Count_Details INNER JOIN TBL_Category_Item_File ON TBL_Physical_Count_Details.Item_ID = TBL_Category_Item_File.Item_ID" _
                 & " INNER JOIN TBL_CATEGORY_FILE ON TBL_CATEGORY_FILE.Catg_ID = TBL_Category_Item_File.Catg_ID" _
                 & " WHERE P_ID ='" & Replace(param_physicalCountId, "'", "''") & "' and TBL_Category_Item_File.Item_Id = '" & Replace(param_itemId, "'", "''") & "' Order by TBL_Category_Item_File.Item_Name"

        ' The following lines read the result from ObjBackend.sqldt and use only Rows(0), so a
        ' count/item pair with no matching row throws here.
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        ' Each key is a column alias from the query above, so renaming an alias there breaks the
        ' matching lookup.
        lbl_itemNo.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("ID"))
        lbl_brandid.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Brand_ID"))
        lbl_brand.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Brand_Name"))
        lbl_productName.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Product Name"))
        lbl_lotno.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Lot No."))
        ' The query formats the expiry as MM/yyyy, so March 2026 shows "03/2026", while January
        ' 2040 is replaced by "-".
        lbl_expdate.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Exp. Date"))

        ' This is display text, not a number: a quantity of 12 with packaging "BOX" shows "12
        ' BOX".
        lbl_systemCount.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Sys. Count"))
        lbl_packaging.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Packaging"))

        ' The count is written as a raw value attribute instead of Text, so the browser shows it,
        ' and on postback Text holds whatever the user submitted.
        txt_physicalCount.Attributes.Add("value", Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Phys. Count")))

        txt_barcode.Attributes.Add("value", Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Barcode")))


        'cancel button

        A3.Attributes.Add("href", "PhysicalCountDetail.aspx?param=" & param_physicalCountId)

        'Image
        product_img.ImageUrl = "/Product_Images/" & Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Barcode")) & ".jpg"

        ' The save handler stores "0" when the barcode is left blank, so such items have their
        ' picture row hidden.
        If Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Barcode")) = "0" Then
            tr_picture.Attributes.Add("style", "display:none")
        End If

    End Sub

    ''' <summary>
    ''' Runs after Page_Load, so lbl_productName and lbl_brandid hold freshly queried values. The
    ''' barcode update matches by name and brand, not by item ID, so every item row sharing both
    ''' gets the same barcode.
    ''' </summary>
    Protected Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click

        Dim msg As String

        ' A blank barcode becomes "0", the value Page_Load treats as "no picture".
        If txt_barcode.Text = "" Then
            txt_barcode.Text = "0"
        End If

        If txt_physicalCount.Text = "" Then
            txt_physicalCount.Text = "0"
        End If


        '-----------------------------------------------
        ' Update item record to TBL_Category_Item_File
        '-----------------------------------------------
        ObjBackend.sqlSTR = "UPDATE TBL_CATEGORY_ITEM_FILE set Item_BarCode ='" & Replace(txt_barcode.Text, "'", "''") & "'" _
                 & " where Item_Name = '" & Replace(lbl_productName.Text, "'", "''") & "' and Catg_ID =" & lbl_brandid.Text

        ' Catg_ID is placed in the SQL without quotes, so this depends on the label holding the
        ' brand ID that Page_Load filled in.
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        ObjBackend.sqlSTR = "UPDATE TBL_Physical_Count_Details set P_Counts ='" & Replace(txt_physicalCount.Text, "'", "''") & "', " _
                   & "P_Remarks = 'YES' where P_ID ='" & Replace(param_physicalCountId, "'", "''") & "' and Item_Id = '" & Replace(param_itemId, "'", "''") & "'"

        ' Setting P_Remarks to 'YES' together with the count records that this line has been
        ' counted.
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        ' The uploaded file is saved as-is under "<barcode>.jpg", whatever its real format, and
        ' replaces any earlier image for that barcode.
        If fileupload_productImg.HasFile Then
            Dim imageFolder As String = System.IO.Path.GetFullPath(Server.MapPath("/Product_Images/"))
            ' The trailing separator keeps the prefix check below from matching a sibling folder
            ' such as "Product_Images2".
            If Not imageFolder.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                imageFolder &= System.IO.Path.DirectorySeparatorChar
            End If
            Dim imagePath As String = System.IO.Path.GetFullPath(imageFolder & txt_barcode.Text & ".jpg")
            ' With folder "C:\site\Product_Images\" and barcode "..\x", the path resolves to
            ' "C:\site\x.jpg", fails this check, and nothing is saved, with no message.
            If imagePath.StartsWith(imageFolder, StringComparison.OrdinalIgnoreCase) Then
                fileupload_productImg.SaveAs(imagePath)
            End If
        End If


        '-------------------------------------
        ' Set session REDIRECT to TRUE
        '-------------------------------------
        Session("PhysicalCountDetail_Redirect") = True


        '----------------------
        ' Script alert message
        '----------------------
        msg = "Physical Count Record has been Updated!"
        ' The script waits one second after load, shows the alert, then navigates back to the
        ' detail page for this count.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Alert", "<script type = 'text/javascript'>window.onload=new function(){setTimeout(""alert('" & msg & "');window.location='PhysicalCountDetail.aspx?param=" & HttpUtility.UrlEncode(param_physicalCountId) & "';"", 1000)};</script>")

    End Sub

    '------------------------------------------
    ' FUNCTION to resize bitmap image to JPEG
    '------------------------------------------
    Public Shared Function ResizeImage(
     ByVal InputBitmap As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
        ' Scales to exactly width by height without keeping the aspect ratio. The result is a new
        ' Bitmap that the caller must dispose.
        Return New Bitmap(InputBitmap, New Size(width, height))
    End Function

    Protected Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click

        '-------------------------------------
        ' Set session REDIRECT to TRUE
        '-------------------------------------
        Session("PhysicalCountDetail_Redirect") = True

        ' Unlike save, this redirects at once and writes nothing to the database.
        Response.Redirect("PhysicalCountDetail.aspx?param=" & param_physicalCountId)

    End Sub

    ''' <summary>
    ''' This fires on any postback where the barcode text has changed, before the click handler. A
    ''' save with a new barcode therefore runs this same update again from btn_save_Click.
    ''' </summary>
    Protected Sub txt_barcode_TextChanged(sender As Object, e As EventArgs) Handles txt_barcode.TextChanged

        '-----------------------------------------------
        ' Update item record to TBL_Category_Item_File
        '-----------------------------------------------
        ObjBackend.sqlSTR = "UPDATE TBL_CATEGORY_ITEM_FILE set Item_BarCode ='" & Replace(txt_barcode.Text, "'", "''") & "'" _
                 & " where Item_Name = '" & Replace(lbl_productName.Text, "'", "''") & "' and Catg_ID =" & lbl_brandid.Text

        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

    End Sub

    Protected Sub btn_print_Click(sender As Object, e As EventArgs) Handles btn_print.Click

        ' This uses the same "?"-separated param form as this page, here "barcode?quantity",
        ' passed without encoding.
        Response.Redirect("GeneratedBarcode.aspx?param=" & txt_barcode.Text & "?" & txt_barcodeQuantity.Value)

    End Sub
End Class
