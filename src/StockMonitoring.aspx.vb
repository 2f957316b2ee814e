Imports System.Web.UI.WebControls

''' <summary>
''' Stock lookup page: each change to the search text runs a query that totals stock per product and
''' binds it to the grid. RowDataBound then puts each lot entry on its own line.
''' </summary>
Public Class StockMonitoring
    Inherits System.Web.UI.Page
    Dim ObjBackend = New _Default()


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


    End Sub


    Protected Sub txt_search_TextChanged(sender As Object, e As EventArgs) Handles txt_search.TextChanged

        ' Doubling single quotes keeps the search text inside the SQL literals.
        Dim searchText As String = Replace(txt_search.Text, "'", "''")

        ' Groups by "item brand" text, sums the quantity, and joins one "L: lot E: MM/yyyy (qty)"
        ' entry per balance row with ", ". For example, lot A12 expiring in March 2025 with 4
        ' units gives "L: A12 E: 03/2025 (4)", and an expiry shown as 01/2040 is replaced by '-'.
        ObjBackend.sqlSTR = "select CONCAT(item_name, ' ', catg_name) as 'Product Name', " _
                        & "CONCAT(sum(Item_qty), ' ', max(Item_Packaging)) as 'Quantity', " _
                        & "STRING_AGG(CONCAT('L: ',CASE WHEN left(TBL_Category_Item_File.Item_Description, 4) = 'WELVATRA' then '-' ELSE TBL_Category_Item_File.Item_Description  END, ' E: ', REPLACE(Format(TBL_Category_Item_File.Item_Exp_Date, 'MM/yyyy'), '01/2040', '-'), ' (', TBL_Stocks_Balances.Item_QTY, ')'), ', ') as 'Lot No.(s) & Exp. Date(s)' " _
                        & "from TBL_Category_Item_File " _
                        & " inner join TBL_Stocks_Balances on TBL_Stocks_Balances.Item_ID = TBL_Category_Item_File.Item_ID " _
                        & " inner join TBL_Category_File on TBL_Category_File.Catg_ID = TBL_Category_Item_File.Catg_ID " _
                        & " where CONCAT(item_name, ' ', catg_name) like '%" & searchText & "%' or " _
                        & " CAST(TBL_Category_Item_File.Item_Barcode as varchar) = '" & searchText & "'" _
                        & " group by CONCAT(item_name, ' ', catg_name) " _
                        & " order by CONCAT(item_name, ' ', catg_name) "

        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)


        grdview.DataSource = ObjBackend.sqlDT

        grdview.DataBind()


    End Sub

    Private Sub grdview_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grdview.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            ' Cell 2 is the lot column, so the grid must keep the query's column order. A break
            ' tag is added after every comma, including commas inside lot descriptions.
            e.Row.Cells(2).Text = e.Row.Cells(2).Text.Replace(",", ",</br>")
        End If
    End Sub

End Class
