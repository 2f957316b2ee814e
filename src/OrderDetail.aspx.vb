''' <summary>
''' Shows one order. Page_Load reads the order number from the param query-string value and runs a
''' header query on TBL_Orders, whose first row fills the labels. It then runs a line-item query
''' joined to TBL_Category_Item_File and binds that to grdview. Both queries go through the
''' late-bound ObjBackend, which takes SQL text in sqlSTR and is read back through sqldt, so each
''' result is used before the next query replaces it. The back button sets a session flag that makes
''' OrderMonitoring rerun its last search.
''' </summary>
Public Class OrderDetail
    Inherits System.Web.UI.Page
    Dim ObjBackend As Object = New _Default
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim orderNo As String
        ' param must be present. OrderMonitoring supplies it from the second cell of the chosen
        ' grid row.
        orderNo = Request.QueryString("param").ToString

        'Pull order info
        ObjBackend.sqlSTR = "SELECT Order_No AS 'Order No', Client_Name AS 'Client', Client_Address as 'Address', Client_Terms as 'PO#/PR#/Notes/Terms', Order_Date AS 'Order Date', " &
                "format(Product_Total, '###,###,###,###.##') as 'Order Total', Order_Type as 'Order Type', REPLACE(COALESCE(Order_Status, '-'), '-', 'Pending') AS 'Status', " &
                "ReceiptNo_Note as 'Invoice Details / Note', Encoded_By as 'Encoded By' FROM TBL_Orders " &
                "WHERE Order_No ='" & orderNo.Replace("'", "''") & "' ORDER BY Order_No"
        ' Single quotes in orderNo are doubled so the value stays inside one SQL string literal. A
        ' null Order_Status becomes '-' and then 'Pending'.
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        ' Rows(0) is read without a check, so at least one order must match. Order Total arrives
        ' already formatted, e.g. 1234567.5 as 1,234,567.5.
        lbl_orderNo.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Order No"))
        lbl_orderDate.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Order Date"))
        lbl_name.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Client"))
        lbl_address.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Address"))
        lbl_terms.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("PO#/PR#/Notes/Terms"))
        lbl_orderType.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Order Type"))
        lbl_orderTotal.Text = Convert.ToString(ObjBackend.sqldt.Rows(0).Item("Order Total"))

        '**Display on gridview
        ObjBackend.sqlstr = "select TBL_Orders_Detail.Item_ID as 'Item ID', TBL_Orders_Detail.Product_Name as 'Product Name',  " &
        " CASE WHEN left(TBL_Category_Item_File.Item_Description, 4) = 'WELVATRA' then '-' ELSE TBL_Category_Item_File.Item_Description END AS 'Lot/Product No(s)', " &
        "Replace(Format(Item_Exp_Date, 'MM/yyyy'), '01/2040', '-') as 'Exp. Date', TBL_Orders_Detail.QTY as 'Quantity', " &
        " TBL_Orders_Detail.Unit_Measure as 'Packaging', FORMAT(TBL_Orders_Detail.Unit_Cost, '###,###,###,###.##') as 'Unit Price', " &
        "FORMAT(TBL_Orders_Detail.TOTAL_COST, '###,###,###,###.##') as 'Total Price' from TBL_Orders_Detail INNER JOIN TBL_Category_Item_File ON TBL_Orders_Detail.Item_ID = TBL_Category_Item_File.Item_ID " &
        " WHERE Order_No = '" & orderNo.Replace("'", "''") & "' ORDER BY TBL_Orders_Detail.Product_Name"

        ' sqlstr above and sqlSTR here name the same member, because Visual Basic ignores case.
        ' Items are sorted by product name, and an expiry that formats to 01/2040 is shown as '-'.
        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        grdview.DataSource = ObjBackend.sqlDT
        grdview.DataBind()
    End Sub

    Protected Sub btn_back_Click(sender As Object, e As EventArgs) Handles btn_back.Click
        ' The flag tells OrderMonitoring.Page_Load to rebuild the grid from the saved search text.
        Session("OrderMonitoring_Redirect") = True
        Response.Redirect("OrderMonitoring.aspx")

    End Sub
End Class
