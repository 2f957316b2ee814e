Imports System.Data.SqlClient
Imports System.Web.ModelBinding
Imports System.Web.UI.WebControls
''' <summary>
''' Lists the item lines of one physical count in a grid, filtered by a search text, and hands a
''' chosen row to the edit page.
''' </summary>
Public Class PhysicalCountDetail
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Every query follows the same order: set sqlSTR, call ExecuteSQLQuery, then read the rows
    ''' from sqldt. The calls are late-bound, and VB names are case-insensitive, so sqlstr and
    ''' sqlSTR are the same member.
    ''' </summary>
    Dim ObjBackend As Object = New _Default
    Protected param As String
    Protected param_searchText
    Protected param_physCountId

    ''' <summary>
    ''' Runs on every request, postbacks included, so param_physCountId is filled again before the
    ''' RowCommand and TextChanged handlers read it.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        param = Request.QueryString("param").ToString
        ' Keeps only the text before the first "?", so "12?57" gives "12". Val then turns it into
        ' a number, and text that does not start with digits becomes 0.
        param_physCountId = Split(param, "?")(0)

        ObjBackend.sqlstr = "select top 1 P_Details from tbl_physical_count where P_ID =" & Val(param_physCountId)
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        ' Reads the first row, so the count header must exist for the given id.
        physcount_name.Text = Convert.ToString(ObjBackend.sqldt.Rows(0)("P_Details"))

        ' The flag is set by btn_show before it redirects back here. An unset entry converts to
        ' False, so nothing is bound.
        If Session("PhysicalCountDetail_Redirect") Then
            ' Doubles single quotes so the text fits inside the quoted LIKE and equality literals
            ' below.
            Dim searchText As String = Replace(Convert.ToString(Session("searchedText")), "'", "''")
            ' A row matches when the search text is inside the joined name and category, or inside
            ' the description, or equals the barcode exactly. A date that formats as 01/2040 shows
            ' as "-". An empty search gives '%%', and the CONCAT result is never null, so every
            ' line of the count is listed.
            ObjBackend.sqlSTR = "SELECT TBL_Category_Item_File.Item_Id as 'ID', CONCAT(TBL_Category_Item_File.ITEM_NAME, ' ', TBL_CATEGORY_FILE.CATG_NAME) as 'Product Name', " &
                                "CASE WHEN left(TBL_category_item_file.Item_Description, 4) = 'WELVATRA' then '' ELSE TBL_category_item_file.Item_Description end as 'Lot No.', " &
                    "REPLACE(Format(TBL_Category_Item_File.Item_Exp_Date, 'MM/yyyy'), '01/2040', '-') as 'Exp. Date', CONCAT(Total_QTY, ' ', TBL_Category_Item_File.item_packaging) as 'Sys. Count',  " &
                    "CONCAT(P_Counts, ' ', TBL_Category_Item_File.item_packaging)  as 'Phys. Count', P_Remarks as 'Counted?'  " &
                "FROM TBL_Physical_Count_Details INNER JOIN TBL_Category_Item_File ON TBL_Physical_Count_Details.Item_ID = TBL_Category_Item_File.Item_ID INNER JOIN TBL_CATEGORY_FILE " &
                    "ON TBL_CATEGORY_FILE.Catg_ID = TBL_Category_Item_File.Catg_ID  WHERE P_ID =" & Val(param_physCountId) &
                        " and (CONCAT(TBL_Category_Item_File.ITEM_NAME, ' ', TBL_CATEGORY_FILE.CATG_NAME) LIKE '%" & searchText & "%' OR TBL_Category_Item_File.Item_Description LIKE '%" & searchText & "%' or " &
                                          " CAST(TBL_Category_Item_File.Item_Barcode as varchar) = '" & searchText & "')" &
                " ORDER BY TBL_CATEGORY_FILE.Group_ID, TBL_Category_Item_File.Item_Name, TBL_Category_File.Catg_Name"
            ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

            ' Puts the saved search back into the box after the redirect.
            txt_search.Attributes.Add("value", Session("searchedText"))

            grdview.DataSource = ObjBackend.sqlDT
            grdview.DataBind()

            ' Clears the flag so later postbacks keep the grid from viewstate instead of querying
            ' again.
            Session("PhysicalCountDetail_Redirect") = False
        End If

    End Sub

    Protected Sub grdview_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles grdview.RowCommand
        Dim index As Integer
        ' CommandArgument holds the index of the clicked row.
        index = Convert.ToInt32(e.CommandArgument)

        ' Sends the second cell's text and then the count id, for example
        ' "PhysicalCountEdit.aspx?param=57?12".
        Response.Redirect("PhysicalCountEdit.aspx?param=" + grdview.Rows(index).Cells(1).Text + "?" + param_physCountId)
    End Sub

    Protected Sub txt_search_TextChanged(sender As Object, e As EventArgs) Handles txt_search.TextChanged
        ' Saved so a later redirect back here can restore the filter.
        Session("searchedText") = txt_search.Text

        Dim searchText As String = Replace(txt_search.Text, "'", "''")
        ' Builds the same query as Page_Load, but uses the live text box value.
        ObjBackend.sqlSTR = "SELECT TBL_Category_Item_File.Item_Id as 'ID', CONCAT(TBL_Category_Item_File.ITEM_NAME, ' ', TBL_CATEGORY_FILE.CATG_NAME) as 'Product Name', " &
                            "CASE WHEN left(TBL_category_item_file.Item_Description, 4) = 'WELVATRA' then '' ELSE TBL_category_item_file.Item_Description end as 'Lot No.', " &
                    "REPLACE(Format(TBL_Category_Item_File.Item_Exp_Date, 'MM/yyyy'), '01/2040', '-') as 'Exp. Date', CONCAT(Total_QTY, ' ', TBL_Category_Item_File.item_packaging) as 'Sys. Count',  " &
                    "CONCAT(P_Counts, ' ', TBL_Category_Item_File.item_packaging)  as 'Phys. Count', P_Remarks as 'Counted?'  " &
                "FROM TBL_Physical_Count_Details INNER JOIN TBL_Category_Item_File ON TBL_Physical_Count_Details.Item_ID = TBL_Category_Item_File.Item_ID INNER JOIN TBL_CATEGORY_FILE " &
                    "ON TBL_CATEGORY_FILE.Catg_ID = TBL_Category_Item_File.Catg_ID  WHERE P_ID =" & Val(param_physCountId) &
                        " and (CONCAT(TBL_Category_Item_File.ITEM_NAME, ' ', TBL_CATEGORY_FILE.CATG_NAME) LIKE '%" & searchText & "%' OR TBL_Category_Item_File.Item_Description LIKE '%" & searchText & "%' OR " &
                                          " CAST(TBL_Category_Item_File.Item_Barcode as varchar) = '" & searchText & "')" &
                " ORDER BY TBL_CATEGORY_FILE.Group_ID, TBL_Category_Item_File.Item_Name, TBL_Category_File.Catg_Name"
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        grdview.DataSource = ObjBackend.sqlDT
        grdview.DataBind()
    End Sub

    Protected Sub btn_show_Click(sender As Object, e As EventArgs) Handles btn_show.Click
        ' An empty search shows the full list once the page reloads.
        Session("searchedText") = ""
        Session("PhysicalCountDetail_Redirect") = True
        Response.Redirect("PhysicalCountDetail.aspx?param=" + param_physCountId)
    End Sub
End Class
