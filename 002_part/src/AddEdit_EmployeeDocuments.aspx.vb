Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Partial Class AddEdit_EmployeeDocuments
    Inherits System.Web.UI.Page
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Me.IsPostBack Then
            ' Loads only on the first request; a postback leaves the bound grid as it is.
            CreateGrid()

        End If
    End Sub

    Sub CreateGrid()
        Dim objEmployee As New EmployeeManagement
        Dim ds As New DataSet
        Dim EmployeeId As Integer = Request.QueryString("EmployeeId")

        ' Documents are listed for the employee number read from the query string.
        objEmployee.GetEmployeeDocumentList(ds, EmployeeId)
        grid1.DataSource = ds
        grid1.DataBind()
    End Sub

    Protected Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' The current EmployeeId is passed on, so the add page works on the same employee.
        Response.Redirect("AddEditEmployeeDocument.aspx?EmployeeId=" & Request.QueryString("EmployeeId"))
    End Sub


End Class
