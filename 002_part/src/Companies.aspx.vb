' Binds grid1 to the companies that Masters.GetCompanies returns for the session's SystemUserId,
' and rebinds on every page load, postbacks included.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Obout.Grid
Imports System.Web.UI.HtmlControls

Public Class Companies
    Inherits System.Web.UI.Page

    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CreateGrid()
    End Sub

    Public Sub CreateGrid()
        Dim objMasters As New FenreNorLibrary.Masters
        Dim flds As New DataSet

        objMasters.GetCompanies(flds, Session("SystemUserId"))
        grid1.DataSource = flds
        grid1.DataBind()
    End Sub
End Class
