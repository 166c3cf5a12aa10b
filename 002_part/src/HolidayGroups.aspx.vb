Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Obout.Grid
Imports System.Web.UI.HtmlControls

Public Class HolidayGroups
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The list is rebound on every request, including postbacks.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load runs before postback event handlers, so data changed by those handlers appears only
        ' on the next request unless they call CreateGrid again.
        CreateGrid()
    End Sub

    ''' <summary>
    ''' Each call fills a new DataSet and binds it to grid1, replacing whatever the grid held from
    ''' the previous bind.
    ''' </summary>
    Public Sub CreateGrid()
        Dim objMasters As New FenreNorLibrary.Masters
        Dim flds As New DataSet

        objMasters.GetHolidayGroups(flds, True)
        grid1.DataSource = flds
        grid1.DataBind()
    End Sub
End Class
