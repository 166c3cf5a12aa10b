Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Partial Public Class LeaveTypes
    Inherits System.Web.UI.Page

    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, so the grid always shows the leave types as
        ' they are currently stored.
        CreateGrid()
    End Sub

    Public Sub CreateGrid()
        Dim objMasters As New FenreNorLibrary.Masters
        Dim ds As New DataSet
        objMasters.GetLeaveTypes(ds)
        grid1.DataSource = ds
        grid1.DataBind()
    End Sub

End Class
