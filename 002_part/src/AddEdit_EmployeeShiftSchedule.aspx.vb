Imports Obout.Grid
Imports FenreNorLibrary
Imports System.Data
Imports System.Reflection.MethodInfo


Partial Public Class AddEdit_EmployeeShiftSchedule
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles Load, so on the first request it fills the dropdowns, sets the ShiftEdit session
    ''' flag and builds the grid; postbacks skip this and rebuild the grid only through the button
    ''' handlers.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        If Not IsPostBack Then
            loadDropDownList()
            Session("ShiftEdit") = "Edit"
            CreateGrid()
        End If

    End Sub

    ''' <summary>
    ''' Fetches the employee named by the EmployeeId query string, then that employee's shifts for
    ''' the selected month, and fits the day columns and day dropdowns to the month's length.
    ''' </summary>
    Public Sub CreateGrid()
        Dim k As Integer = 0
        Dim EmployeeMgmt As New EmployeeManagement
        Dim AttendanceMgmt As New AttendanceManagement
        Dim dsGrid As New DataSet
        Dim EmpId As Integer = Request.QueryString("EmployeeId")
        Dim UserId As String = ""
        Dim NumRows As Integer = 0
        EmployeeMgmt.GetEmployeeDetails(EmpId, dsGrid, NumRows)
        ' Reads the first row, so an id with no matching employee fails here.
        UserId = dsGrid.Tables(0).Rows(0).Item("EmployeeId")
        Dim EmployeeStatus As String = "Active"
        Dim dtMonthName As New DateTime(drpYear.SelectedValue, drpMonth.SelectedValue, 1, 0, 0, 0)
        ' The labels keep the displayed month and year, so AssignShift saves to the month last
        ' shown even if the dropdowns change in the meantime.
        lblMonth.Text = dtMonthName.Month
        lblYear.Text = dtMonthName.Year
        EmployeeMgmt.GetEmployeeShifts(dsGrid, dtMonthName, 0, 0, 0, 0, "'E'" & UserId, "", EmployeeStatus, 100000, 1, k, Session("SystemUserId"))
        Dim i As Integer
        ' Day index i (zero-based) maps to grid column i + 3, so day 1 is column 3.
        Dim t As Integer = 3
        ' Shows days 29 up to the month's length. For a 30-day month, i takes the values 28 and
        ' 29, so columns 31 and 32 become visible and DropDownList29 and DropDownList30 are
        ' enabled; the loop ends with i = 30.
        For i = 28 To DateTime.DaysInMonth(dtMonthName.Year, dtMonthName.Month) - 1
            Me.grid1.Columns(i + t).Visible = True
            Dim s As DropDownList = CType(tableEdit.FindControl("DropDownList" & (i + 1)), DropDownList)
            s.Enabled = True
        Next
        ' Continues from where the first loop stopped through day 31. It adds an empty data column
        ' for each missing day and hides or disables it. For a 28-day month, the first loop never
        ' runs, so days 29, 30 and 31 are all added here.
        For i = i To 30
            Dim nCol As New DataColumn((i + 1))
            dsGrid.Tables(0).Columns.Add(nCol)
            Me.grid1.Columns(i + t).Visible = False
            Dim s As DropDownList = CType(tableEdit.FindControl("DropDownList" & (i + 1)), DropDownList)
            s.Enabled = False
        Next
        grid1.DataSource = dsGrid
        grid1.DataBind()

    End Sub
    ''' <summary>
    ''' Builds one entry per day of the displayed month in the form ShiftId, an apostrophe, then the
    ''' date as yyyy-MM-dd. The ShiftId comes from matching the day dropdown's ShiftCode against the
    ''' shift table.
    ''' </summary>
    Public Sub AssignShift()
        Dim dtShift As New ArrayList
        Dim t As Integer = 0
        Dim iYear As Integer = lblYear.Text
        Dim iMonth As Integer = lblMonth.Text
        Dim MastersMgmt As New Masters
        Dim dsShift As New DataSet()
        MastersMgmt.GetShifts(dsShift, True)
        Dim objEmployee As New EmployeeManagement

        While t < DateTime.DaysInMonth(iYear, iMonth)
            Dim ddlShift As DropDownList = CType(tableEdit.FindControl("DropDownList" & (t + 1)), DropDownList)
            Dim ShiftId As Integer = 0
            Dim foundRows As DataRow() =
                      dsShift.Tables(0).Select("ShiftCode = '" & ddlShift.SelectedValue & "'")
            ' Codes with no match, including the "-" placeholder, save as ShiftId 0.
            If foundRows.Length > 0 Then
                ShiftId = foundRows(0)("ShiftId")
            End If
            dtShift.Add(ShiftId & "'" & New DateTime(iYear, iMonth, t + 1, 0, 0, 0, 0).ToString("yyyy-MM-dd"))
            t = t + 1
        End While
        ' The employee comes from the ipEditId hidden field, not from the query string.
        objEmployee.UpdateEmployeeShiftByEmployeeId(ipEditId.Value, dtShift, Session("SystemUserId"))


    End Sub

    Protected Sub UpdateShift_Click(sender As Object, e As EventArgs) Handles UpdateShift.Click
        'Update Shift
        AssignShift()
        ' Rebuilds the grid so it shows the shifts just saved.
        CreateGrid()
    End Sub
    Private Sub loadDropDownList()

        Dim objUtilities As New Utilities
        Dim dtMonth As New DataTable()
        objUtilities.GetMonthList(dtMonth)
        drpMonth.DataSource = dtMonth
        drpMonth.DataTextField = "MonthLong"
        drpMonth.DataValueField = "Month"
        drpMonth.SelectedIndex = DateTime.Now.Month - 1
        drpMonth.DataBind()

        Dim dtYr As New DataTable()
        ' Builds 41 years starting 20 years back, so index 20 is the current year.
        objUtilities.GetYearList(dtYr, DateTime.Now.Year - 20, 41)
        drpYear.DataSource = dtYr
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()
        ' Query string values, when present, override the default current month and year.
        If Not Request.QueryString("EmpODYear") Is Nothing Then drpYear.SelectedValue = Request.QueryString("EmpODYear")
        If Not Request.QueryString("EmpODMonth") Is Nothing Then drpMonth.SelectedValue = Request.QueryString("EmpODMonth")
        Dim MastersMgmt As New Masters
        Dim t As Integer = 0
        Dim dsShift As New DataSet
        MastersMgmt.GetShifts(dsShift, True)
        ' Appends a "-" row with only a ShiftCode, so each day dropdown offers a blank choice that
        ' AssignShift stores as 0.
        Dim drSHIFT As DataRow = dsShift.Tables(0).NewRow()
        drSHIFT("ShiftCode") = "-"
        dsShift.Tables(0).Rows.Add(drSHIFT)
        t = 1
        ' Binds all 31 day dropdowns. CreateGrid later disables those past the month's end.
        Do While (t <= 31)

            Dim ddlShift As DropDownList = CType(tableEdit.FindControl("DropDownList" & t), DropDownList)
            ddlShift.DataSource = dsShift.Tables(0)
            ddlShift.DataTextField = "ShiftCode"
            ddlShift.DataValueField = "ShiftCode"
            ddlShift.DataBind()
            t = t + 1
        Loop
    End Sub

    Protected Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        ' Reloads the grid for the newly chosen month and year.
        CreateGrid()
    End Sub

    Protected Sub grid1_RowDataBound(ByVal sender As Object, ByVal e As GridRowEventArgs) Handles grid1.RowDataBound

    End Sub
End Class
