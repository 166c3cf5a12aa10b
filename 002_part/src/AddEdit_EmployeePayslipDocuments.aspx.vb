Imports System.Data
Imports FenreNorLibrary
Imports System
Imports System.Web

Partial Class AddEdit_EmployeePayslipDocuments
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Lists one employee's payslip documents in grid1 for the year picked in drpPayslipYear,
    ''' taking the employee id from the EmployeeId query string. On the first load the year list is
    ''' filled before the grid is built, because the grid query reads the selected year; after that
    ''' the grid is rebuilt whenever the year changes.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If (IsPostBack = False) Then
            Call LoadDropDownList()
            Call CreateGrid()
        End If
    End Sub

    Sub CreateGrid()
        Dim objEmp As New EmployeeManagement
        Dim dsEmployeeDocuments As New DataSet
        Dim intEmployeeId As Integer
        ' A missing EmployeeId gives 0, but a non-numeric value makes CInt throw.
        intEmployeeId = CInt(HttpContext.Current.Request.QueryString("EmployeeId"))

        objEmp.GetEmployeePayslipsList(dsEmployeeDocuments, intEmployeeId, drpPayslipYear.SelectedValue)

        grid1.DataSource = dsEmployeeDocuments
        grid1.DataBind()

    End Sub

    Protected Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Response.Redirect("AddEditEmployeePayslipDocument.aspx?EmployeeId=" + HttpContext.Current.Request.QueryString("EmployeeId"))
    End Sub

    Protected Sub drpPayslipYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpPayslipYear.SelectedIndexChanged
        Call CreateGrid()
    End Sub

    Sub LoadDropDownList()

        Dim objMasters As New Masters
        Dim objUtil As New Utilities
        Dim dtMonths As New DataTable
        objUtil.GetMonthList(dtMonths)

        Dim dtYear As New DataTable
        objUtil.GetYearList(dtYear, DateTime.Now.Year - 20, 41)

        drpPayslipYear.DataSource = dtYear
        drpPayslipYear.DataValueField = "Year"
        drpPayslipYear.DataTextField = "Year"
        ' Index 20 is the current year only if the list counts up one year per row from Now.Year -
        ' 20.
        drpPayslipYear.SelectedIndex = 20
        drpPayslipYear.DataBind()

    End Sub


End Class
