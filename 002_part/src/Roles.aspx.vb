' Shows the roles in grid1. On every load, postbacks included, the roles are fetched through
' SystemUsersManagement and bound to the grid.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebParts
Imports System.Web.UI.HtmlControls
Imports FenreNorLibrary
Imports Obout

Partial Public Class Roles
    Inherits System.Web.UI.Page

    Private objSystemUserManagement As SystemUsersManagement = New SystemUsersManagement()
    Private objUtilities As Utilities = New Utilities()

    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadGridData(0)
    End Sub

    ''' <summary>
    ''' Fetches the roles into a new DataSet and binds the default view of its first table,
    ''' replacing whatever the grid held before.
    ''' </summary>
    Public Sub LoadGridData(ByVal selectedId As Integer)

        Dim dsRoles As DataSet = New DataSet

        objSystemUserManagement.GetRolesList(dsRoles)

        Me.grid1.DataSource = dsRoles.Tables(0).DefaultView

        Me.grid1.DataBind()


    End Sub

End Class
