''' <summary>
''' Lists physical count records for the date in dt_dateOfInventory when btn_submit is clicked,
''' joining each record to its user's full name. Choosing a row opens PhysicalCountDetail with that
''' row's second cell.
''' </summary>
Public Class PhysicalCount
    Inherits System.Web.UI.Page
    Dim ObjBackend As Object = New _Default

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


    End Sub

    Protected Sub grdview_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles grdview.RowCommand
        Dim index As Integer = Convert.ToInt32(e.CommandArgument)
        ' As in OrderMonitoring, the row index comes from CommandArgument and the passed value
        ' from Cells(1).
        Response.Redirect("PhysicalCountDetail.aspx?param=" & grdview.Rows(index).Cells(1).Text)
    End Sub

    Protected Sub btn_submit_Click(sender As Object, e As EventArgs) Handles btn_submit.Click

        ' P_Date must equal the picker text exactly, with quotes doubled. Note that the Username
        ' alias begins with a space.
        ObjBackend.sqlstr = "SELECT P_ID AS 'ID', P_Details as 'Details/Notes', P_Date as 'Date', Lastname + ', ' + Firstname + ' ' + Middlename AS ' Username' FROM TBL_Physical_Count INNER JOIN TBL_Users ON TBL_Physical_Count.User_ID = TBL_Users.User_ID  WHERE P_Date ='" & Replace(dt_dateOfInventory.Value, "'", "''") & "'"

        ObjBackend.ExecuteSQLQuery(ObjBackend.sqlSTR)

        grdview.DataSource = ObjBackend.sqlDT
        grdview.DataBind()
    End Sub
End Class
