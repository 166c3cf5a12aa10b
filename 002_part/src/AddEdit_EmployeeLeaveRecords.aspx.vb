Imports System.Data
Imports System.Data.SqlClient
Imports FenreNorLibrary

Partial Public Class AddEdit_EmployeeLeaveRecords
    Inherits System.Web.UI.Page

    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            loadDropDownList()
            CreateGrid()
        End If
    End Sub
    Public Sub CreateGrid()
        Dim objEmployee As New EmployeeManagement
        Dim dtsEmployeeRecord As New DataSet
        Dim intEmployeeId, intResult As Integer
        Dim dtsleave As New DataSet
        Dim dtStartDate As DateTime
        Dim dtEndDate As DateTime
        Dim strEmployeeNo As String
        Dim strLeaveDate As String = ""
        Dim intCount As Integer = 0
        ' The EmployeeId query-string value is implicitly converted to Integer, and it drives both
        ' the details lookup and the leave recalculation.
        intEmployeeId = Request.QueryString("EmployeeId")

        objEmployee.GetEmployeeDetails(intEmployeeId, dtsEmployeeRecord, intResult)
        ' The first row's EmployeeId column supplies the employee number string, which is separate
        ' from the numeric query-string id and is what the leave query filters on.
        strEmployeeNo = dtsEmployeeRecord.Tables(0).Rows(0)("EmployeeId")

        ' Leaves for the selected year are recalculated before they are queried, so the grid shows
        ' the recalculated values.
        objEmployee.RecalculateLeaves(drpYear.SelectedValue, intEmployeeId)

        Dim dtsEmployeeLeave As New DataSet
        ' A month value of 0 is the "All" row inserted by loadDropDownList, so the range covers
        ' the whole selected year down to the last millisecond.
        If drpMonth.SelectedValue = 0 Then
            dtStartDate = New DateTime(CInt(drpYear.SelectedValue), 1, 1, 0, 0, 0, 0)
            dtEndDate = New DateTime(CInt(drpYear.SelectedValue), 12, 31, 23, 59, 59, 999)
        Else
            dtStartDate = New DateTime(CInt(drpYear.SelectedValue), CInt(drpMonth.SelectedValue), 1, 0, 0, 0, 0)
            ' For month 3 the range runs from 1 March 00:00:00.000 to 31 March 23:59:59.999;
            ' AddMonths handles month lengths, so February ends on the 28th or 29th.
            dtEndDate = dtStartDate.AddMonths(1).AddMilliseconds(-1)
        End If

        Dim recordCount As Integer
        ' The employee number is passed with the literal prefix "'E'", and the leave-type filter
        ' is the dropdown value, which is 0 for the blank entry. The final argument renames
        ' columns so the result exposes Id, Duration and EmpID.
        objEmployee.GetEmployeeLeaves(dtsEmployeeLeave, dtStartDate, dtEndDate, 0, 0, "'E'" & strEmployeeNo, "", "All", drpLeaveType.SelectedValue, 100000, 1, recordCount, Session.Item("SystemUserId"), " EmployeeLeaveId as Id, FromDate, ToDate, EmployeeId, EmployeeName, LeaveType, LeaveValue as Duration, Status, ApprovedBy, ApprovedDate,ID as EmpID")

        grid1.DataSource = dtsEmployeeLeave
        grid1.DataBind()
    End Sub

    Private Sub loadDropDownList()
        Dim objMaster As New Masters
        Dim objUtil As New Utilities
        Dim dtsLeaveTypes As New DataSet
        Dim tblMonths As New DataTable
        Dim tblYears As New DataTable
        Dim intResult As Integer
        Dim dtrMonths As DataRow

        objMaster.GetLeaveTypes(dtsLeaveTypes)
        Dim drow As DataRow
        ' A blank leave type with id 0 is placed at the top of the list, so the dropdown starts
        ' with an empty choice.
        drow = dtsLeaveTypes.Tables(0).NewRow()
        drow("LeaveTypeCode") = ""
        drow("LeaveTypeId") = 0
        dtsLeaveTypes.Tables(0).Rows.InsertAt(drow, 0)


        drpLeaveType.DataSource = dtsLeaveTypes.Tables(0)
        drpLeaveType.DataTextField = "LeaveTypeCode"
        drpLeaveType.DataValueField = "LeaveTypeId"
        drpLeaveType.DataBind()

        objUtil.GetMonthList(tblMonths)
        dtrMonths = tblMonths.NewRow
        ' Month 0 labelled "All" is placed first and selected by default, and CreateGrid treats 0
        ' as the whole year.
        dtrMonths.Item("Month") = 0
        dtrMonths.Item("MonthLong") = "All"
        tblMonths.Rows.InsertAt(dtrMonths, 0)
        drpMonth.DataSource = tblMonths
        drpMonth.DataTextField = "MonthLong"
        drpMonth.DataValueField = "Month"
        drpMonth.SelectedValue = 0
        drpMonth.DataBind()

        ' The list starts 20 years before the current year and has 41 entries, and index 20 is
        ' preselected.
        objUtil.GetYearList(tblYears, Date.Now.Year - 20, 41)

        drpYear.DataSource = tblYears
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()

        ' Filter values from the query string override the defaults. Setting SelectedValue to a
        ' value that is not in a bound list throws.
        If Not Request.QueryString("EmpLeaveLeaveType") Is Nothing Then
            drpLeaveType.SelectedValue = Request.QueryString("EmpLeaveLeaveType")
        End If
        If Not Request.QueryString("EmpLeaveMonth") Is Nothing Then
            drpMonth.SelectedValue = Request.QueryString("EmpLeaveMonth")
        End If
        If Not Request.QueryString("EmpLeaveYear") Is Nothing Then
            drpYear.SelectedValue = Request.QueryString("EmpLeaveYear")
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the current dropdown selections, which postbacks keep because Load
    ''' only fills the dropdowns on the first request.
    ''' </summary>
    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        CreateGrid()
    End Sub
End Class
