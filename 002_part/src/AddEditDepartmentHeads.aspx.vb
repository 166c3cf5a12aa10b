Imports System.Web.UI

Partial Public Class AddEdit_AddEditDepartmentHeads
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Parsed from the "Code" query value on each load; it is 0 when "Code" is missing or not
    ''' numeric.
    ''' </summary>
    Public DepartmentId As Integer
    ''' <summary>
    ''' Runs on every load, but binds the grid only on the first request; after that, only
    ''' DeleteRecord rebinds it.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Request.QueryString("Code") IsNot Nothing Then
            Try
                DepartmentId = CInt(Request.QueryString("Code"))

            Catch ex As Exception
                DepartmentId = 0
            End Try
        End If
        If Page.IsPostBack = False Then
            If Request.QueryString("Code") IsNot Nothing Then
                ' The name is HTML-encoded before it is shown in the label.
                lblDepartmentName.Text = "Selected Department Name:" + Server.HtmlEncode(Request.QueryString("Name"))
            End If
            LoadGrid()
        End If

    End Sub
    Public Sub LoadGrid()
        Dim m As New FenreNorLibrary.Masters
        Dim ds As New DataSet
        m.GetDepartmentHeads(DepartmentId, ds)
        ' Only the first table is bound, so GetDepartmentHeads must fill ds with at least one
        ' table.
        grid1.DataSource = ds.Tables(0)
        grid1.DataBind()
    End Sub

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Response.Redirect("~/Departments.aspx")
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Both query values are URL-encoded and passed on, so the next page gets the same
        ' department code and name.
        Response.Redirect("~/AddEdit/AddEmployeeToDepartmentHead.aspx?Code=" & Server.UrlEncode(Request.QueryString("Code")) & "&Name=" & Server.UrlEncode(Request.QueryString("Name")) & "")
    End Sub
    Public Sub DeleteRecord(ByVal sender As Object, ByVal e As Obout.Grid.GridRecordEventArgs)
        Try
            Dim oMasters As New FenreNorLibrary.Masters()
            ' Passes the raw "Code" string rather than DepartmentId.
            oMasters.DeleteDepartmentHeads(Request.QueryString("Code"), CInt(e.Record("EmployeeId").ToString()))
            LoadGrid()
        Catch ex As Exception
            ' Any failure is shown as text, and the grid is not reloaded.
            ltlMessage.Text = ex.Message
        End Try
    End Sub
End Class
