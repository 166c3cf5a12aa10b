Imports FenreNorLibrary
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class SystemUsers
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles every Load, postbacks included, so the user list is fetched again and the grid
    ''' rebound on each request.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        CreateGrid()
    End Sub

    Public Sub CreateGrid()
        '**Define System Users Management Class
        Dim oSysUsersManagement As New SystemUsersManagement
        '**Initiate and Empty Data Set
        Dim ds As New DataSet
        '**Get System Users List
        oSysUsersManagement.GetSystemUsersList(ds)
        grid1.DataSource = ds
        grid1.DataBind()
    End Sub

End Class
