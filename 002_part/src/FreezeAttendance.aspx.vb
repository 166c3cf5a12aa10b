''' <summary>The Freeze Attendance list that the Main menu, Admin.Master's Add button and AddEditfreezeattendance's Back lead to; the first commit has no source for it.</summary>
Public Class FreezeAttendance
    Inherits System.Web.UI.Page

    Protected WithEvents grid1 As Global.Obout.Grid.Grid

    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ds As New DataSet
        Dim objMasters As New FenreNorLibrary.Masters
        objMasters.GetFreezeMonths(ds)
        grid1.DataSource = ds
        grid1.DataBind()
    End Sub
End Class
