Imports System.Data
Imports System.Data.SqlClient
Imports FenreNorLibrary

Partial Public Class AddEdit_EmployeeLeaveSummary
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The dropdown is filled and the grid is built only on the first request, and later rebuilds
    ''' come from Go or an update.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            loadDropDownList()
            CreateGrid()
        End If
    End Sub
    Sub CreateGrid()
        Dim objEmployee As New EmployeeManagement
        Dim intEmployeeId, intResult As Integer
        Dim ds1 As New DataSet
        intEmployeeId = Request.QueryString("EmployeeId")
        intResult = 0
        ' The label keeps the year the grid was built for, so UpdateCommand saves against that
        ' year even if the dropdown has changed since.
        lblCurrentYear.Text = drpYear.SelectedValue
        objEmployee.GetEmployeeLeaveSummary(ds1, drpYear.SelectedValue, intEmployeeId)
        grid1.DataSource = ds1
        grid1.DataBind()
    End Sub

    Private Sub loadDropDownList()
        Dim objUtil As New Utilities
        Dim tblYears As New DataTable
        Dim intResult As Integer

        objUtil.GetYearList(tblYears, Date.Now.Year - 20, 41)

        drpYear.DataSource = tblYears
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()
    End Sub

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        CreateGrid()
    End Sub

    ''' <summary>
    ''' Saves the edited LeavesAllocated value for one leave type of the employee and year, then
    ''' reloads the grid.
    ''' </summary>
    Protected Sub grid1_UpdateCommand(ByVal sender As Object, ByVal e As Obout.Grid.GridRecordEventArgs) Handles grid1.UpdateCommand
        Dim objEmployee As New EmployeeManagement
        Dim intEmployeeId, intResult, intLeaveTypeId As Integer
        Dim dblLeavesAllocated As Double
        intEmployeeId = Request.QueryString("EmployeeId")
        intLeaveTypeId = e.Record("LeaveTypeId")
        intResult = 0
        dblLeavesAllocated = 0
        ' If the edited value cannot be converted to Double, for example blank or text, nothing is
        ' saved and the grid is redrawn with the stored values.
        Try
            dblLeavesAllocated = e.Record("LeavesAllocated")
        Catch ex As Exception
            CreateGrid()
            Exit Sub
        End Try

        ' The save is followed by a rebuild so the grid shows the stored value.
        objEmployee.EditEmployeeLeaveType(dblLeavesAllocated, intEmployeeId, lblCurrentYear.Text, intLeaveTypeId, intResult, Session.Item("SystemUserId"))
        CreateGrid()
    End Sub
End Class
