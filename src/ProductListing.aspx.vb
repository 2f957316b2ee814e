Imports System.Web.UI.WebControls

''' <summary>
''' Product search page that lists brand and product matches in a grid and sends a clicked row to
''' ProductDetail.aspx. The search text is kept in session so that a return to this page with the
''' redirect flag set runs the same search once more.
''' </summary>
Public Class ProductListing
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Typed as Object, so its members bind at run time: the code sets sqlSTR, calls
    ''' ExecuteSQLQuery, then reads sqlDT as the result table.
    ''' </summary>
    Dim ObjBackend = New _Default()
    Private param As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' A missing session value converts to False, so the search is repeated only when the flag
        ' has been set; the flag is cleared at the end, so it runs once per setting.
        If Session("ProductListing_Redirect") Then

            'final query-a-random

            Dim searchText As String = Replace(CStr(Session("searchedText")), "'", "''")

            ' Matches a substring of the item or brand name, or an exact barcode cast to text,
            ' with one row per brand and item name. Stored names encode an apostrophe as '$.$' and
            ' a comma as '$..$'; for example "Men$.$s$..$ Blue" is shown as "Men's, Blue".
            ObjBackend.sqlSTR = "SELECT max(TBL_Category_File.Catg_ID) as 'Brand ID', Catg_Name AS 'Brand' , max(replace(Replace(Item_Name,'$.$',''''),'$..$',',')) as 'Product Name' " _
                    & " FROM TBL_Category_Item_File " _
                    & " INNER JOIN TBL_Category_File ON TBL_Category_Item_File.Catg_ID = TBL_Category_File.Catg_ID " _
                    & " INNER JOIN TBL_Group ON TBL_Category_File.Group_ID = TBL_Group.Group_ID " _
                    & " WHERE TBL_Category_Item_File.Item_Name LIKE '%" & searchText & "%' OR TBL_Category_File.Catg_Name LIKE '%" &
                    searchText & "%' or" _
                    & " CAST(TBL_Category_Item_File.Item_Barcode as varchar) = '" & searchText & "'" _
                    & " GROUP BY Catg_Name, Item_Name "

            ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)
            ' Setting the value attribute puts the previous search back in the box.
            txt_search.Attributes.Add("value", Session("searchedText"))

            grdview.DataSource = ObjBackend.sqlDT

            grdview.DataBind()

            Session("ProductListing_Redirect") = False

        End If


    End Sub

    Protected Sub txt_search_TextChanged(sender As Object, e As EventArgs) Handles txt_search.TextChanged
        ' Saved so that a later redirect back to this page can repeat the search.
        Session("searchedText") = txt_search.Text

        'final query-a-random

        Dim searchText As String = Replace(txt_search.Text, "'", "''")

        ' Same query as in Page_Load, so the two must be changed together.
        ObjBackend.sqlSTR = "SELECT max(TBL_Category_File.Catg_ID) as 'Brand ID', Catg_Name AS 'Brand' , max(replace(Replace(Item_Name,'$.$',''''),'$..$',',')) as 'Product Name' " _
                    & " FROM TBL_Category_Item_File " _
                    & " INNER JOIN TBL_Category_File ON TBL_Category_Item_File.Catg_ID = TBL_Category_File.Catg_ID " _
                    & " INNER JOIN TBL_Group ON TBL_Category_File.Group_ID = TBL_Group.Group_ID " _
                    & " WHERE TBL_Category_Item_File.Item_Name LIKE '%" & searchText & "%' OR TBL_Category_File.Catg_Name LIKE '%" & searchText & "%' or" _
                    & " CAST(TBL_Category_Item_File.Item_Barcode as varchar) = '" & searchText & "'" _
                    & " GROUP BY Catg_Name, Item_Name "

        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        grdview.DataSource = ObjBackend.sqlDT

        grdview.DataBind()

    End Sub

    ''' <summary>
    ''' Reads the brand ID from cell 1 and the product name from cell 3, so the grid must keep those
    ''' column positions. The query looks up the item id, and the redirect passes "brandId?itemId?"
    ''' in param.
    ''' </summary>
    Protected Sub grdview_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdview.RowCommand

        Dim itemId As String

        ' CommandArgument holds the index of the clicked row.
        Dim rowIndex As Int32 = Convert.ToInt32(e.CommandArgument)

        ' GridView cell text is HTML-encoded, so it is decoded and then compared with the stored
        ' name after the same '$.$'/'$..$' decoding used in the listing.
        ObjBackend.sqlstr = "select top 1 item_id from tbl_category_item_file where catg_id= '" & Replace(grdview.Rows(rowIndex).Cells(1).Text, "'", "''") & "' and replace(Replace(Item_Name,'$.$',''''),'$..$',',') = '" & Replace(HttpUtility.HtmlDecode(grdview.Rows(rowIndex).Cells(3).Text), "'", "''") & "'"
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        ' Rows(0) throws when no item matches.
        itemId = Convert.ToString(ObjBackend.sqldt.Rows(0)("item_id"))


        'Redirect to another page
        Response.Redirect("ProductDetail.aspx?param=" & grdview.Rows(rowIndex).Cells(1).Text & "?" & itemId & "?")

    End Sub

End Class
