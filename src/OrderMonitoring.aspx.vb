''' <summary>
''' Searches orders and lists them in grdview. Typing in txt_search saves the text in session. It
''' then queries TBL_Orders by exact order number when the text is numeric, or otherwise by a
''' substring match on client name, receipt note or terms. Choosing a row opens OrderDetail for that
''' row's order number. When OrderDetail's back button has set OrderMonitoring_Redirect, Page_Load
''' reruns the saved search once, puts the text back in the box and clears the flag.
''' </summary>
Public Class OrderMonitoring
    Inherits System.Web.UI.Page
    Dim ObjBackend As Object = New _Default
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' CBool of an unset session value is False, so a first visit or an ordinary postback skips
        ' the re-query.
        If CBool(Session("OrderMonitoring_Redirect")) Then

            ' Quotes are doubled once here, before the text goes into either query.
            Dim searchedText As String = Replace(CStr(Session("orderMonitoring_searchedText")), "'", "''")

            '**Display on gridview
            If IsNumeric(Session("orderMonitoring_searchedText")) Then
                ' IsNumeric tests the raw saved value. For example, "1024" matches only Order_No
                ' '1024', while "ink" matches any order whose client, note or terms contain "ink".
                ObjBackend.sqlSTR = "SELECT Order_No AS 'Order No', Order_Date AS 'Order Date', Client_Name AS 'Client', Client_Terms as 'PO#/PR#/Notes/Terms', " &
                                    "format(Product_Total, '###,###,###,###.##') as 'Order Total', Order_Type as 'Order Type', REPLACE(COALESCE(Order_Status, '-'), '-', 'Pending') AS 'Status', Encoded_By as 'Encoded By' FROM TBL_Orders " &
                                    "WHERE Order_No ='" & searchedText & "' ORDER BY Order_No"
            Else
                ObjBackend.sqlSTR = "SELECT Order_No AS 'Order No', Order_Date AS 'Order Date', Client_Name AS 'Client', Client_Terms as 'PO#/PR#/Notes/Terms', " &
                                    "format(Product_Total, '###,###,###,###.##') as 'Order Total', Order_Type as 'Order Type', REPLACE(COALESCE(Order_Status, '-'), '-', 'Pending') AS 'Status', Encoded_By as 'Encoded By' FROM TBL_Orders " &
                                    "WHERE Client_Name Like '%" & searchedText & "%' or ReceiptNo_Note like '%" & searchedText & "%' or Client_Terms like '%" & searchedText & "%' ORDER BY Order_No"
            End If

            ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

            grdview.DataSource = ObjBackend.sqlDT
            grdview.DataBind()

            ' Puts the saved search back into the rendered box so the user sees what produced the
            ' grid.
            txt_search.Attributes.Add("value", CStr(Session("orderMonitoring_searchedText")))
            ' Clearing the flag makes later loads skip the re-query until OrderDetail sets it
            ' again.
            Session("OrderMonitoring_Redirect") = False
        End If
    End Sub

    Protected Sub txt_search_TextChanged(sender As Object, e As EventArgs) Handles txt_search.TextChanged

        ' Saved before querying so a return from OrderDetail can rerun the same search.
        Session("orderMonitoring_searchedText") = txt_search.Text
        '**Display on gridview
        If IsNumeric(txt_search.Text) Then
            ' Same query shapes as in Page_Load, but the quotes are doubled inline on the current
            ' box text.
            ObjBackend.sqlSTR = "SELECT Order_No AS 'Order No', Order_Date AS 'Order Date', Client_Name AS 'Client', Client_Terms as 'PO#/PR#/Notes/Terms', " &
                                "format(Product_Total, '###,###,###,###.##') as 'Order Total', Order_Type as 'Order Type', REPLACE(COALESCE(Order_Status, '-'), '-', 'Pending') AS 'Status', Encoded_By as 'Encoded By' FROM TBL_Orders " &
                                "WHERE Order_No ='" & txt_search.Text.Replace("'", "''") & "' ORDER BY Order_No"
        Else
            ObjBackend.sqlSTR = "SELECT Order_No AS 'Order No', Order_Date AS 'Order Date', Client_Name AS 'Client', Client_Terms as 'PO#/PR#/Notes/Terms', " &
                                "format(Product_Total, '###,###,###,###.##') as 'Order Total', Order_Type as 'Order Type', REPLACE(COALESCE(Order_Status, '-'), '-', 'Pending') AS 'Status', Encoded_By as 'Encoded By' FROM TBL_Orders " &
                                "WHERE Client_Name Like '%" & txt_search.Text.Replace("'", "''") & "%' or ReceiptNo_Note like '%" & txt_search.Text.Replace("'", "''") & "%' or Client_Terms like '%" & txt_search.Text.Replace("'", "''") & "%' ORDER BY Order_No"
        End If

        ' The result is read back from sqlDT, the same member as sqldt, and replaces the grid's
        ' contents.
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        grdview.DataSource = ObjBackend.sqlDT
        grdview.DataBind()

    End Sub

    Protected Sub grdview_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles grdview.RowCommand
        ' CommandArgument carries the clicked row's index. The value passed on is taken from
        ' Cells(1), so reordering the grid's columns changes what OrderDetail receives.
        Dim index As Integer = Convert.ToInt32(e.CommandArgument)
        Response.Redirect("OrderDetail.aspx?param=" & grdview.Rows(index).Cells(1).Text)
    End Sub
End Class
