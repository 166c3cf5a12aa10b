' On every load, including postbacks, loads shift rosters through Masters.GetShiftRosters into a
' DataSet and binds it to grid1.
Imports FenreNorLibrary.Masters

Partial Class ShiftRosters
    Inherits System.Web.UI.Page
    Protected Sub RebindGrid(sender As Object, e As EventArgs) Handles Me.Load
        CreateGrid()
    End Sub

    Sub CreateGrid()
        Dim objMasters As New FenreNorLibrary.Masters()
        Dim ds As New DataSet()
        objMasters.GetShiftRosters(ds)
        grid1.DataSource = ds
        grid1.DataBind()
    End Sub
End Class
