Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Partial Public Class Departments
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On first load only, fills the company list with the companies returned for the session's
    ''' SystemUserId, then builds the grid for the company that ends up selected. Postbacks skip
    ''' this, so the list keeps its items and the change handlers below rebuild the grid.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim obj As New FenreNorLibrary.Masters
            Dim ds As DataSet
            obj.GetCompanies(ds, CInt(Session("SystemUserId")))
            drpCompny.DataSource = ds
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataBind()
            CreateGrid()
        End If
    End Sub

    ''' <summary>
    ''' Loads departments filtered by the selected company id and the name typed so far. drpCompny
    ''' must already hold a selection, because CInt of an empty SelectedValue throws.
    ''' </summary>
    Public Sub CreateGrid()
        Dim objMasters As New FenreNorLibrary.Masters
        Dim ds As New DataSet
        objMasters.GetDepartments(CInt(drpCompny.SelectedValue), txtDepartmentName.Text, ds)
        grid1.DataSource = ds
        grid1.DataBind()
    End Sub


    Protected Sub drpCompny_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCompny.SelectedIndexChanged
        CreateGrid()
    End Sub

    Protected Sub txtDepartmentName_TextChanged(sender As Object, e As EventArgs) Handles txtDepartmentName.TextChanged

        CreateGrid()

    End Sub

End Class
