Partial Class AddEdit_employee_AddEditEmployeeLeaveRecord
    Inherits System.Web.UI.Page

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        ' Returns to the leave records list without passing any query string.
        Response.Redirect("EmployeeLeaveRecords.aspx")
    End Sub

End Class
