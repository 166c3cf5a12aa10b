' On every page load, fetches the designations into a new DataSet through Masters and binds that
' DataSet to grid1.
Imports System.Data
Imports FenreNorLibrary

Partial Public Class Designations
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' No IsPostBack check, so the grid is refetched and rebound on postbacks as well.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CreateGrid()
    End Sub

    Public Sub CreateGrid()
        Dim masters As New Masters
        Dim ds As New DataSet
        masters.GetDesignations(ds)
        Me.grid1.DataSource = ds
        Me.grid1.DataBind()
    End Sub

End Class
