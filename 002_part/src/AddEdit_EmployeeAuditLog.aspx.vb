Imports FenreNorLibrary
Imports FenreNorWebSDK
Imports FenreNorWebSDK.ErrorHandling

Partial Public Class AddEdit_EmployeeAuditLog
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' This handler runs on every load, but it queries and binds the grid only on the first
    ''' request, so postbacks do not query the audit logs again.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then CreateGrid()
    End Sub

    Sub CreateGrid()
        Dim intEmployeeId As Integer = CInt(Request.QueryString("EmployeeId"))
        Dim objEmployeeManagement As New FenreNorLibrary.EmployeeManagement
        Dim dstAuditLogs As New DataSet

        ' GetEmployeeAuditLogs fills the DataSet passed to it instead of returning one, and the
        ' grid is then bound to that whole DataSet.
        objEmployeeManagement.GetEmployeeAuditLogs(intEmployeeId, dstAuditLogs)
        grid1.DataSource = dstAuditLogs
        grid1.DataBind()

    End Sub

End Class
