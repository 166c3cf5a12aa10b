' Lets a user pick a company, departments, employee filters and a date range, then builds an
' attendance, punch, leave or on-duty report and sends it to the browser as a downloaded file. The
' "ReportType" query string value drives the whole page. Page_Load and LoadDailyReportSelect use
' it to shape the form and fill the report list. btnOK_Click turns the inputs into StartDate and
' EndDate, and Generate_Report picks a branch that copies data into a typed report table.
' btnOK_Click fills the page fields and AttendanceDataSet and must run before Generate_Report,
' which reads them in the same request, and a successful click ends in a file download rather than
' a redrawn page.
Imports System.Globalization
Imports System.Web.UI.WebControls

Partial Public Class GenerateReport
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public ReportType As String
    ''' <summary>
    ''' Filled by LoadAttendanceDataSet in btnOK_Click, then reloaded per employee inside
    ''' Generate_Report. The code reads tables named "Employees", "Attendance" and "EmployeeLeaves"
    ''' from it. As a page field it lives for one request only, so Generate_Report sees data only
    ''' when it is called after the load in btnOK_Click.
    ''' </summary>
    Dim AttendanceDataSet As New DataSet
    Dim CompanyId As Integer
    ''' <summary>
    ''' StartDate and EndDate are set by btnOK_Click according to the report type. The monthly
    ''' branch may pull EndDate in, and both end up in the FromDate and ToDate parameters printed on
    ''' the report.
    ''' </summary>
    Dim StartDate As Date
    Dim EndDate As Date
    ''' <summary>
    ''' Minutes added to the snapshot end time when the interval box does not parse. The value is
    ''' already negative, so it is added as is and the window starts 30 minutes before the end time.
    ''' </summary>
    Dim defaultIntervals As Integer = -30
    ''' <summary>
    ''' Holds a bracketed, comma-separated list of selected department values built in btnOK_Click,
    ''' or an empty string when every department is selected. It is passed unchanged to the
    ''' attendance, leave and on-duty loaders.
    ''' </summary>
    Dim DepartmentIds As String = ""
    ''' <summary>
    ''' 0 or 1 flags taken from the exact-match checkboxes. The code only ever sets them to 1, so a
    ''' fresh page instance per request is what makes them start again at 0.
    ''' </summary>
    Dim EmployeeIdExact As Integer = 0
    Dim EmployeeNameExact As Integer = 0

    ''' <summary>
    ''' Setup runs only on the first request. On postbacks view state keeps the lists, and returning
    ''' early stops them from being rebound, which would lose the user's company, department and
    ''' time choices.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack Then Return

        Dim objMasters As New FenreNorLibrary.Masters
        Dim ds As New DataSet
        ' Companies are fetched for the user id held in session, and the first one is preselected
        ' so that LoadDepartments below has a company value to work with.
        objMasters.GetCompanies(ds, Session("SystemUserId"))
        drpCompany.DataTextField = "CompanyName"
        drpCompany.DataValueField = "CompanyId"
        drpCompany.DataSource = ds.Tables(0)
        drpCompany.DataBind()
        drpCompany.SelectedIndex = 0

        ' The literal "01" in the day position makes the from date the first day of the current
        ' month, while the to date is today. Invariant culture keeps the month abbreviations
        ' independent of server culture, which matters because btnOK_Click parses the snapshot
        ' date with ParseExact under the same culture.
        DTFromDate.Text = Now.ToString("01/MMM/yyyy", CultureInfo.InvariantCulture)
        DTToDate.Text = Now.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture)
        If Request.QueryString("ReportType") = "YearlyReports" Then
            ' For yearly reports the from box holds only the four-digit year, which btnOK_Click
            ' later turns into a number with CInt.
            DTFromDate.Text = Now.ToString("yyyy")
        End If

        ' Departments must be loaded after the company list is bound and a company selected,
        ' because LoadDepartments reads drpCompany.SelectedValue.
        LoadDepartments()
        LoadDailyReportSelect()

        ' Fills the hour list with "00" to "23" and, in the next loop, the minute list with "00"
        ' to "59". The two-digit text matches what Now.ToString("HH") and ("mm") produce, so the
        ' SelectedValue assignments below find an item, and it also matches the "HH:mm" pattern
        ' btnOK_Click parses.
        Dim intCount As Integer = 0
        While intCount < 24
            If intCount < 10 Then
                drpTimeHr.Items.Add("0" + CStr(intCount))
            Else
                drpTimeHr.Items.Add(CStr(intCount))
            End If
            intCount += 1
        End While
        intCount = 0
        While intCount < 60
            If intCount < 10 Then
                drpTimeMin.Items.Add("0" + CStr(intCount))
            Else
                drpTimeMin.Items.Add(CStr(intCount))
            End If
            intCount += 1
        End While

        ' The snapshot report swaps the from/to rows for a single date, a time and an interval,
        ' and presets them to the current moment. Every other report type shows the from and to
        ' rows instead.
        If Request.QueryString("ReportType") = "PunchReportbyDateTimeReport" Then
            trFromDate.Visible = False
            trToDate.Visible = False
            trAttDate.Visible = True
            trAttInterval.Visible = True
            drpTimeHr.SelectedValue = Now.ToString("HH")
            drpTimeMin.SelectedValue = Now.ToString("mm")
            txtAttDate.Text = Now.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture)
        Else
            trFromDate.Visible = True
            trToDate.Visible = True
            trAttDate.Visible = False
            trAttInterval.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Changing company rebinds the department list for the new company and reselects everything,
    ''' so earlier department picks are discarded.
    ''' </summary>
    Protected Sub drpCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpCompany.SelectedIndexChanged
        LoadDepartments()
    End Sub

    ''' <summary>
    ''' Binds the departments of the selected company and then selects them all. A user who never
    ''' touches the list therefore gets every department, which btnOK_Click turns into an empty
    ''' DepartmentIds.
    ''' </summary>
    Sub LoadDepartments()
        Dim objMasters As New FenreNorLibrary.Masters
        Dim ds As New DataSet
        objMasters.GetDepartments(drpCompany.SelectedValue, "", ds)
        lstDepartments.DataSource = ds.Tables(0)
        lstDepartments.DataValueField = "DepartmentId"
        lstDepartments.DataTextField = "DepartmentName"
        lstDepartments.DataBind()
        SelectAllDepartments(True)
    End Sub

    ''' <summary>
    ''' Sets the Selected flag of every department item to the given value. It is used after binding
    ''' and by the select-all and deselect-all links.
    ''' </summary>
    Sub SelectAllDepartments(ByVal status As Boolean)
        For Each row As ListItem In lstDepartments.Items
            row.Selected = status
        Next
    End Sub

    Protected Sub lnkSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkSelectAll.Click
        SelectAllDepartments(True)
    End Sub

    Protected Sub lnkDeselctAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkDeselctAll.Click
        SelectAllDepartments(False)
    End Sub

    ''' <summary>
    ''' Turns the form into page fields (company, date range, department list and exact-match
    ''' flags), loads AttendanceDataSet, optionally recalculates attendance, and hands over to
    ''' Generate_Report. It can stop early only on the 25-department rule below.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' CInt on the selected value assumes the company list has a selected item with a numeric
        ' value.
        CompanyId = CInt(drpCompany.SelectedValue)
        Select Case Request.QueryString("ReportType")
            Case "YearlyReports"
                ' The year in the from box becomes a whole calendar year. For year Y, StartDate is
                ' 1 January of Y, and AddYears(1).AddDays(-1) gives 31 December of Y. Text that is
                ' not a number makes CInt throw.
                StartDate = New Date(CInt(DTFromDate.Text), 1, 1)
                EndDate = StartDate.AddYears(1).AddDays(-1)
            Case "PunchReportbyDateTimeReport"
                ' The end of the window is the chosen date plus the hour and minute lists, parsed
                ' with the same "dd/MMM/yyyy" pattern and culture Page_Load wrote. The start is
                ' that time minus the interval. With 14:00 and an interval of 45, StartDate is
                ' 13:15; a blank or non-numeric interval falls back to defaultIntervals and gives
                ' 13:30.
                EndDate = Date.ParseExact(txtAttDate.Text & " " & drpTimeHr.SelectedValue & ":" & drpTimeMin.SelectedValue, "dd/MMM/yyyy HH:mm", CultureInfo.InvariantCulture)
                Dim interval As Integer
                StartDate = EndDate.AddMinutes(If(Integer.TryParse(txtInterval.Text, interval), -interval, defaultIntervals))
            Case Else
                ' Every other report type takes the two calendar selections. A reversed pair is
                ' swapped, so StartDate is never later than EndDate after this block.
                StartDate = calFromDate.SelectedDate
                EndDate = CalToDate.SelectedDate
                If StartDate > EndDate Then
                    Dim dtmTemp As Date = StartDate
                    StartDate = EndDate
                    EndDate = dtmTemp
                End If
        End Select

        ' Builds DepartmentIds by appending each selected value and a comma, then closing with
        ' "0)". With values 3, 7 and 9 and only 3 and 9 selected, the result is "(3,9,0)". The
        ' trailing 0 means the list is never empty; selecting nothing gives "(0)".
        Dim intItemCounter As Integer
        Dim intSelectedCounts As Integer
        DepartmentIds = "("
        intItemCounter = 0
        intSelectedCounts = 0
        While intItemCounter < lstDepartments.Items.Count
            If lstDepartments.Items(intItemCounter).Selected = True Then
                intSelectedCounts = intSelectedCounts + 1
                DepartmentIds = DepartmentIds & lstDepartments.Items(intItemCounter).Value & ","
            End If
            intItemCounter = intItemCounter + 1
        End While
        DepartmentIds = DepartmentIds & "0)"
        ' The 25-department limit applies only to a partial selection. A full selection is exempt
        ' because it is cleared to an empty string just after. Going over the limit shows the
        ' message and returns before any data is loaded.
        If Not (intSelectedCounts = lstDepartments.Items.Count) And Not (intSelectedCounts = 0) Then
            If intSelectedCounts > 25 Then
                ltlMessage.Text = "Maximum 25 departments can be selected"
                Exit Sub
            End If
        End If
        ' When every department is selected, the loaders receive an empty string instead of a list
        ' that names each one.
        If intSelectedCounts = lstDepartments.Items.Count Then DepartmentIds = ""

        If chkEmployeeIdExact.Checked Then EmployeeIdExact = 1
        If chkEmployeeNameExact.Checked Then EmployeeNameExact = 1
        Dim objAttendance As New FenreNorLibrary.AttendanceManagement
        ' Loads the employees and attendance for the company, department list, employee id and
        ' name text, and date range. Apostrophes are removed and "#" is replaced by fixed text
        ' before the texts are passed on, and the leave and on-duty loaders later receive the same
        ' treatment.
        objAttendance.LoadAttendanceDataSet(CompanyId, DepartmentIds, txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456"), EmployeeIdExact, txtEmployeeName.Text.Replace("'", "").Replace("#", "@123456"), EmployeeNameExact, AttendanceDataSet, StartDate, EndDate)
        ' When recalculation is requested, CalculateEmployeeAttendance runs for each loaded
        ' employee, keyed by its internal "Id" over the same range and data set. This happens
        ' before Generate_Report reads the attendance.
        If chkRecalculate.Checked Then
            For Each row As DataRow In AttendanceDataSet.Tables("Employees").Rows
                objAttendance.CalculateEmployeeAttendance(row("Id"), AttendanceDataSet, StartDate, EndDate, True, True)
            Next
        End If
        ' Generate_Report depends on every field set above. It writes the file to the response and
        ' ends it, so nothing placed after this call would run.
        Generate_Report()
    End Sub

    ''' <summary>
    ''' Fills the report list for the current ReportType. Generate_Report picks layouts by comparing
    ''' cmbReportType.Text with literal strings, so any item text changed here must be changed there
    ''' too. An unknown or missing ReportType leaves the list empty.
    ''' </summary>
    Sub LoadDailyReportSelect()
        Dim strReportType = Request.QueryString("ReportType")
        DTToDate.Enabled = True
        cmbReportType.Items.Clear()
        Select Case strReportType
            Case "DailyReports"
                cmbReportType.Items.Add("Daily Attendance Report")
                cmbReportType.Items.Add("Daily Attendance Detail Report")
                cmbReportType.Items.Add("Employee Summary report")
                cmbReportType.Items.Add("Absentees report")
                cmbReportType.Items.Add("Late coming / Early going report")
                cmbReportType.Items.Add("All exceptions report")
                cmbReportType.Items.Add("Designation wise daily report")
                cmbReportType.Items.Add("Shift Wise daily report")
                cmbReportType.Items.Add("Employment Type wise daily report")
                cmbReportType.Text = "Daily Attendance Report"
            Case "MonthlyReports"
                cmbReportType.Items.Add("Monthly Status Report")
                cmbReportType.Items.Add("Detailed Status Report")
                cmbReportType.Items.Add("Detailed Status & Over stay Report")
                cmbReportType.Items.Add("Shift wise Status Report")
                cmbReportType.Text = "Monthly Status Report"
            Case "YearlyReports"
                cmbReportType.Items.Add("Yearly Summary Report")
                cmbReportType.Text = "Yearly Summary Report"
                ' A yearly report covers the whole year named in the from box, so the to-date box
                ' and calendar are disabled and cleared, and the from calendar shows only a year.
                DTToDate.Enabled = False
                DTToDate.Text = ""
                CalToDate.Enabled = False
                calFromDate.DateFormat = "yyyy"
            Case "PunchRecordsReport"
                cmbReportType.Items.Add("Employee Wise Report")
                cmbReportType.Items.Add("Device Wise Report")
                cmbReportType.Text = "Employee Wise Report"
            Case "LeaveRecordsReport"
                cmbReportType.Items.Add("Employee Wise Report")
                cmbReportType.Items.Add("Department Wise Report")
                cmbReportType.Text = "Employee Wise Report"
            Case "OnDutyRecordsReport"
                cmbReportType.Items.Add("Employee Wise Report")
                cmbReportType.Items.Add("Department Wise Report")
                cmbReportType.Text = "Employee Wise Report"
            Case "PunchReportbyDateTimeReport"
                cmbReportType.Items.Add("Day Snapshot report")
                cmbReportType.Text = "Day Snapshot report"
        End Select
    End Sub

    ''' <summary>
    ''' Builds a ReportViewer that is never placed on the page; it is used only to render its
    ''' LocalReport. Each branch creates a fresh typed ReportDataSet, fills one table from the
    ''' loaded data, sets the RDLC path and registers the table under the data source name the
    ''' layout expects. After the branch, the company header and date parameters are set and the
    ''' report is rendered straight into the response.
    ''' </summary>
    Public Sub Generate_Report()
        Dim mReportTitle As String = cmbReportType.Text
        ' Number of loaded employees, used by the daily loop; other branches reuse this variable
        ' for their own row counts.
        Dim tmpCount As Integer = AttendanceDataSet.Tables("Employees").Rows.Count

        Dim ReportViewer1 As New Microsoft.Reporting.WebForms.ReportViewer
        ReportViewer1.LocalReport.EnableExternalImages = True
        ReportViewer1.LocalReport.DataSources.Clear()
        Dim t1 As Date = Now
        Select Case Request.QueryString("ReportType")

            Case "DailyReports"
                Dim ReportDataSet1 As New FenreNorLibrary.ReportDataSet
                Dim ReportDataSource As New Microsoft.Reporting.WebForms.ReportDataSource
                ' For each employee, attendance logs are loaded into AttendanceDataSet by internal
                ' "Id" and employee code over the range. Then each day from StartDate through
                ' EndDate inclusive is looked up separately, so a report row is made per employee
                ' per day that has a record.
                For intLoop As Integer = 0 To tmpCount - 1
                    Dim objAttendance As New FenreNorLibrary.AttendanceManagement
                    objAttendance.LoadEmployeeAttendanceLogs(AttendanceDataSet.Tables("Employees").Rows(intLoop)("Id"), AttendanceDataSet.Tables("Employees").Rows(intLoop)("EmployeeId"), AttendanceDataSet, StartDate, EndDate)
                    Dim intDate As Date = StartDate
                    While intDate <= EndDate
                        ' Matches the attendance "EmployeeId" column against the employee's
                        ' internal "Id", not its code, within 00:00:00 to 23:59:59 of the current
                        ' day. The dates are written inside # marks, the form DataView filter
                        ' expressions use for date literals.
                        Dim tmpFilter As String = "EmployeeId =  " & AttendanceDataSet.Tables("Employees").Rows(intLoop)("Id") & _
                        " and AttendanceDate >=#" & intDate.ToString("yyyy-MM-dd 00:00:00") & "# and AttendanceDate <=#" & intDate.ToString("yyyy-MM-dd 23:59:59") & "# "
                        ' "Absentees" and "Late coming" are matched case-sensitively, while
                        ' "exceptions" is matched after lower-casing. Any other report name adds
                        ' no extra condition, so every day with a record appears.
                        If cmbReportType.Text.Contains("Absentees") Then
                            tmpFilter = tmpFilter & " and Status like '%Absent%' "
                        ElseIf cmbReportType.Text.Contains("Late coming") Then
                            tmpFilter = tmpFilter & " and (LateComing > 0 or EarlyGoing > 0)  "
                        ElseIf cmbReportType.Text.ToLower().Contains("exceptions") Then
                            tmpFilter = tmpFilter & " and ( Status like '%Absent%' or LateComing > 0 or EarlyGoing > 0) "
                        End If
                        Dim tmpView As New DataView(AttendanceDataSet.Tables("Attendance"), tmpFilter, "", DataViewRowState.CurrentRows)
                        ' Days with no matching record produce no row. When several records match,
                        ' only the first one in the view is used.
                        If tmpView.Count > 0 Then
                            Dim ReportProcessingRow As FenreNorLibrary.ReportDataSet.DailyAttendanceRow
                            ReportProcessingRow = ReportDataSet1.DailyAttendance.NewRow()
                            ReportProcessingRow.EmployeeId = AttendanceDataSet.Tables("Employees").Rows(intLoop)("EmployeeId")
                            ReportProcessingRow.EmployeeName = AttendanceDataSet.Tables("Employees").Rows(intLoop)("EmployeeName")
                            ReportProcessingRow.DepartmentGrade = AttendanceDataSet.Tables("Employees").Rows(intLoop)("Grade")
                            ReportProcessingRow.AttendanceDate = CDate(tmpView(0)("Attendancedate")).ToString("dd-MMM-yyyy")
                            ReportProcessingRow.Departmentname = AttendanceDataSet.Tables("Employees").Rows(intLoop)("DepartmentName")
                            ReportProcessingRow.Designation = AttendanceDataSet.Tables("Employees").Rows(intLoop)("Designation")
                            ReportProcessingRow.DesignationGrade = AttendanceDataSet.Tables("Employees").Rows(intLoop)("DesignationGrade")
                            ReportProcessingRow.EmploymentType = AttendanceDataSet.Tables("Employees").Rows(intLoop)("EmploymentType")
                            ' VB "/" divides as floating point and assigning to Integer rounds to
                            ' nearest, ties to even, so the hour can come out one too high; the
                            ' check below takes it back. For 95 minutes, 95/60 ≈ 1.58 rounds to 2,
                            ' and 2*60+35 = 155 > 95, so hours drop to 1, giving "1 Hrs : 35
                            ' Mins". For 30 minutes, 0.5 rounds to 0 and nothing changes.
                            Dim durationTime As Integer = tmpView(0)("WorkDuration")
                            Dim durationHr As Integer = durationTime / 60
                            Dim durationMin As Integer = durationTime Mod 60
                            If (durationHr * 60) + durationMin > durationTime Then
                                durationHr -= 1
                            End If
                            ReportProcessingRow.Duration = durationHr & " Hrs : " & durationMin & " Mins"
                            ReportProcessingRow.DurationInt = durationTime
                            ReportProcessingRow.Shift = tmpView(0)("ShiftCode")
                            ReportProcessingRow.InTime = CDate(tmpView(0)("InTime")).ToString("HH:mm")
                            ReportProcessingRow.OutTime = CDate(tmpView(0)("OutTime")).ToString("HH:mm")
                            ReportProcessingRow.Status = tmpView(0)("Status").ToString
                            ReportProcessingRow.InDevice = tmpView(0)("InDevice").ToString
                            ReportProcessingRow.OutDevice = tmpView(0)("OutDevice").ToString
                            ReportProcessingRow.Status = tmpView(0)("Status").ToString
                            ReportProcessingRow.PunchRecords = tmpView(0)("PunchRecords").ToString
                            ReportProcessingRow.Present = tmpView(0)("Present")
                            ReportProcessingRow.Absent = tmpView(0)("Absent")
                            ReportProcessingRow.WeeklyOff = tmpView(0)("WeeklyOff")
                            ReportProcessingRow.WeeklyOffPresent = tmpView(0)("WeeklyOffPresent")
                            ReportProcessingRow.Holiday = tmpView(0)("Holiday")
                            ReportProcessingRow.LateComing = tmpView(0)("LateComing")
                            ReportProcessingRow.EarlyGoing = tmpView(0)("EarlyGoing")
                            ' Break hours and then overstay go through the same split and share
                            ' one set of variables, so each value is fully recomputed before it is
                            ' formatted.
                            Dim durationBreakTime As Integer = tmpView(0)("BreakHrs")
                            Dim durationBreakHr As Integer = durationBreakTime / 60
                            Dim durationBreakMin As Integer = durationBreakTime Mod 60
                            If (durationBreakHr * 60) + durationBreakMin > durationBreakTime Then
                                durationBreakHr -= 1
                            End If
                            ReportProcessingRow.BreakHrs = durationBreakHr & " Hrs : " & durationBreakMin & " Mins"
                            durationBreakHr = 0
                            durationBreakMin = 0
                            durationBreakTime = tmpView(0)("OverStay")
                            durationBreakHr = durationBreakTime / 60
                            durationBreakMin = durationBreakTime Mod 60
                            If (durationBreakHr * 60) + durationBreakMin > durationBreakTime Then
                                durationBreakHr -= 1
                            End If
                            ReportProcessingRow.OverStay = durationBreakHr & " Hrs : " & durationBreakMin & " Mins"
                            ReportDataSet1.DailyAttendance.Rows.Add(ReportProcessingRow)
                        End If
                        intDate = intDate.AddDays(1)
                    End While
                Next
                ' Chooses the layout by the selected report text, and several report names share
                ' the portrait layout. The data source name set below must equal the dataset name
                ' inside these RDLC files, or LocalReport cannot bind the table.
                Select Case cmbReportType.Text
                    Case "Daily Attendance Report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_Potrait.rdlc"
                    Case "Daily Attendance Detail Report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_LandScape.rdlc"
                    Case "Absentees report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_Potrait.rdlc"
                    Case "Late coming / Early going report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_Potrait.rdlc"
                    Case "All exceptions report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_Potrait.rdlc"
                    Case "Employee Summary report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_EmployeeSummary.rdlc"
                    Case "Designation wise daily report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_DesignationWise.rdlc"
                    Case "Shift Wise daily report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_ShiftWise.rdlc"
                    Case "Employment Type wise daily report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_EmploymentTypeWise.rdlc"
                    Case "Continious Late Coming Report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_Potrait.rdlc"
                End Select
                ReportDataSource.Name = "ReportDataSet_DailyAttendance"
                ReportDataSource.Value = ReportDataSet1.DailyAttendance
                ReportViewer1.LocalReport.DataSources.Clear()
                ReportViewer1.LocalReport.DataSources.Add(ReportDataSource)

            Case "MonthlyReports"
                ' Caps the range at 31 days: a span of 31 days or more moves EndDate to StartDate
                ' plus 30. For example, a 45-day span becomes 31 days counting both ends. Because
                ' EndDate is a page field, the ToDate parameter printed later shows the shortened
                ' end.
                If DateDiff(DateInterval.Day, StartDate, EndDate) >= 31 Then
                    EndDate = StartDate.AddDays(30)
                End If
                Dim ReportDataSet1 As New FenreNorLibrary.ReportDataSet
                Dim ReportDataSource As New Microsoft.Reporting.WebForms.ReportDataSource
                Dim ReportDataSource2 As New Microsoft.Reporting.WebForms.ReportDataSource
                Dim dtEmployees As DataTable = AttendanceDataSet.Tables("Employees")
                Dim intLoop As Integer = 0
                Dim curEmpId As String = ""
                ' sRow is midnight of the first day and eRow the last millisecond of the final
                ' day, so loops that run while a date is below eRow still include the last day.
                Dim sRow As Date = New Date(StartDate.Year, StartDate.Month, StartDate.Day, 0, 0, 0, 0)
                Dim FromDate As Date = sRow

                Dim eRow As Date = New Date(EndDate.Year, EndDate.Month, EndDate.Day, 23, 59, 59, 999)
                Dim sRow1 As Date = sRow
                Dim ReportProcessingRow1 As FenreNorLibrary.ReportDataSet.DaysRow
                ' A single Days row carries the header text for each day column. Reflection finds
                ' property "Day" plus the column number, which is the count of whole days from
                ' FromDate plus one. The text is the day of month, a line break and the
                ' lower-cased short weekday name in the current culture; in English, day 5 on a
                ' Monday gives "5", CRLF, "mon".
                ReportProcessingRow1 = ReportDataSet1.Days.NewRow()

                While sRow1 < eRow
                    Dim columnName As String = CStr(DateDiff(DateInterval.Day, FromDate, sRow1) + 1)
                    Dim propertyInfoDay As System.Reflection.PropertyInfo = ReportProcessingRow1.GetType().GetProperty("Day" & columnName)
                    propertyInfoDay.SetValue(ReportProcessingRow1, Convert.ChangeType(CStr(sRow1.Day) & vbCrLf & sRow1.ToString("ddd"), TypeCode.String).ToString.ToLower(), Nothing)
                    sRow1 = sRow1.AddDays(1)
                End While
                ReportDataSet1.Days.Rows.Add(ReportProcessingRow1)
                ' Each employee gets one MonthlyStatusTable row, and the counters declared below
                ' start again at zero for every employee.
                While intLoop < dtEmployees.Rows.Count
                    Dim curEmployeeId As Integer = dtEmployees.Rows(intLoop)("Id")
                    curEmpId = dtEmployees.Rows(intLoop)("EmployeeId").ToString
                    Dim tmpDate As Date = sRow
                    Dim k As Integer = 0
                    Dim present As Double = 0
                    Dim absent As Double = 0
                    Dim weeklyoff As Integer = 0
                    Dim holiday As Integer = 0
                    Dim weeklyoffp As Double = 0
                    Dim late As Integer = 0
                    Dim early As Integer = 0
                    Dim leaves As Double = 0
                    Dim totalduration As Integer = 0
                    Dim totalbreak As Integer = 0

                    Dim ReportProcessingRow As FenreNorLibrary.ReportDataSet.MonthlyStatusTableRow
                    ReportProcessingRow = ReportDataSet1.MonthlyStatusTable.NewRow()
                    ReportProcessingRow.EmployeeId = curEmpId
                    ReportProcessingRow.EmployeeName = dtEmployees.Rows(intLoop)("EmployeeName")
                    ReportProcessingRow.DepartmentGrade = dtEmployees.Rows(intLoop)("Grade")
                    ReportProcessingRow.Departmentname = dtEmployees.Rows(intLoop)("DepartmentName")
                    ReportProcessingRow.AttendanceMonth = sRow.ToString("MMM-yyyy")
                    ReportProcessingRow.AttendanceMonth = sRow.ToString("MMM-yyyy")

                    Dim objAttendance As New FenreNorLibrary.AttendanceManagement
                    ' Reloads the attendance for this employee over the day-aligned range, then
                    ' scans every row of "Attendance". Only rows whose EmployeeId equals the
                    ' internal Id fill the columns and totals; any other rows are skipped.
                    objAttendance.LoadEmployeeAttendanceLogs(curEmployeeId, curEmpId, AttendanceDataSet, sRow, eRow)
                    tmpCount = AttendanceDataSet.Tables("Attendance").Rows.Count
                    While k < tmpCount
                        tmpDate = CDate(AttendanceDataSet.Tables("Attendance").Rows(k)("AttendanceDate").ToString)
                        ' The column number is days since sRow plus one, so the third day fills
                        ' Status3, In3, Out3 and so on. The 31-day cap keeps this number at 31 or
                        ' below.
                        Dim columnName As String = CStr(DateDiff(DateInterval.Day, sRow, tmpDate) + 1)
                        If curEmployeeId = AttendanceDataSet.Tables("Attendance").Rows(k)("EmployeeId") Then
                            Dim propertyInfoStatus As System.Reflection.PropertyInfo = ReportProcessingRow.GetType().GetProperty("Status" & columnName)
                            Dim propertyInfoIn As System.Reflection.PropertyInfo = ReportProcessingRow.GetType().GetProperty("In" & columnName)
                            Dim propertyInfoOut As System.Reflection.PropertyInfo = ReportProcessingRow.GetType().GetProperty("Out" & columnName)
                            Dim propertyInfoDuration As System.Reflection.PropertyInfo = ReportProcessingRow.GetType().GetProperty("Duration" & columnName)
                            Dim propertyInfoOverStay As System.Reflection.PropertyInfo = ReportProcessingRow.GetType().GetProperty("OverStay" & columnName)
                            Dim propertyInfoShift As System.Reflection.PropertyInfo = ReportProcessingRow.GetType().GetProperty("Shift" & columnName)
                            ' ShiftCode is a single property rather than a per-day one, so each
                            ' matching row overwrites it and the last row scanned decides the
                            ' value.
                            Dim propertyInfoShiftCode As System.Reflection.PropertyInfo = ReportProcessingRow.GetType().GetProperty("ShiftCode")
                            Dim lDate As Date = CDate(AttendanceDataSet.Tables("Attendance").Rows(k)("InTime").ToString)
                            Dim oDate As Date = CDate(AttendanceDataSet.Tables("Attendance").Rows(k)("OutTime").ToString)

                            ' Each per-day value is converted to the Status property's type, which
                            ' assumes the In, Out, Duration, OverStay and Shift columns share that
                            ' type.
                            propertyInfoStatus.SetValue(ReportProcessingRow, Convert.ChangeType(AttendanceDataSet.Tables("Attendance").Rows(k)("ShortStatus").ToString, propertyInfoStatus.PropertyType), Nothing)
                            propertyInfoIn.SetValue(ReportProcessingRow, Convert.ChangeType(lDate.ToString("HH:mm"), propertyInfoStatus.PropertyType), Nothing)
                            propertyInfoOut.SetValue(ReportProcessingRow, Convert.ChangeType(oDate.ToString("HH:mm"), propertyInfoStatus.PropertyType), Nothing)
                            Dim durationTime As Integer = AttendanceDataSet.Tables("Attendance").Rows(k)("WorkDuration")
                            ' This is the same hour and minute split as in the daily branch.
                            ' Minutes are zero-padded, so 65 minutes becomes "1:05".
                            Dim durationHr As Integer = durationTime / 60
                            Dim durationMin As Integer = durationTime Mod 60
                            If (durationHr * 60) + durationMin > durationTime Then
                                durationHr -= 1
                            End If
                            propertyInfoDuration.SetValue(ReportProcessingRow, Convert.ChangeType(durationHr & ":" & durationMin.ToString("00"), propertyInfoStatus.PropertyType), Nothing)

                            durationTime = AttendanceDataSet.Tables("Attendance").Rows(k)("OverStay")
                            durationHr = durationTime / 60
                            durationMin = durationTime Mod 60
                            If (durationHr * 60) + durationMin > durationTime Then
                                durationHr -= 1
                            End If
                            propertyInfoOverStay.SetValue(ReportProcessingRow, Convert.ChangeType(durationHr & ":" & durationMin.ToString("00"), propertyInfoStatus.PropertyType), Nothing)

                            propertyInfoShift.SetValue(ReportProcessingRow, Convert.ChangeType(AttendanceDataSet.Tables("Attendance").Rows(k)("ShiftCode").ToString, propertyInfoStatus.PropertyType), Nothing)
                            propertyInfoShiftCode.SetValue(ReportProcessingRow, Convert.ChangeType(AttendanceDataSet.Tables("Attendance").Rows(k)("ShiftCode").ToString, propertyInfoStatus.PropertyType), Nothing)
                            ' Weekly off and holiday flags are summed on every row. On a weekly
                            ' off day (WeeklyOff = 1), Present goes to the weekly-off-present
                            ' total and Absent is ignored; otherwise both add to the normal
                            ' totals. Five worked days plus one worked weekly off give P = 5 and
                            ' WOP = 1. Late and early count days with a positive value, not
                            ' minutes.
                            weeklyoff += AttendanceDataSet.Tables("Attendance").Rows(k)("WeeklyOff")
                            holiday += AttendanceDataSet.Tables("Attendance").Rows(k)("Holiday")
                            If AttendanceDataSet.Tables("Attendance").Rows(k)("WeeklyOff") <> 1 Then
                                absent += AttendanceDataSet.Tables("Attendance").Rows(k)("Absent")
                                present += AttendanceDataSet.Tables("Attendance").Rows(k)("Present")
                            Else
                                weeklyoffp += AttendanceDataSet.Tables("Attendance").Rows(k)("Present")
                            End If
                            If AttendanceDataSet.Tables("Attendance").Rows(k)("LateComing") > 0 Then
                                late = late + 1
                            End If
                            If AttendanceDataSet.Tables("Attendance").Rows(k)("EarlyGoing") > 0 Then
                                early = early + 1
                            End If
                            ' Leave duration, work minutes and break minutes are summed so the
                            ' monthly totals below can be formatted once per employee.
                            leaves += AttendanceDataSet.Tables("Attendance").Rows(k)("LeaveDuration")
                            totalduration += AttendanceDataSet.Tables("Attendance").Rows(k)("WorkDuration")
                            totalbreak += AttendanceDataSet.Tables("Attendance").Rows(k)("BreakHrs")
                        End If
                        k = k + 1
                    End While
                    ReportProcessingRow.A = absent
                    ReportProcessingRow.P = present
                    ReportProcessingRow.WO = weeklyoff
                    ReportProcessingRow.H = holiday
                    ReportProcessingRow.WOP = weeklyoffp
                    ReportProcessingRow.Late = late
                    ReportProcessingRow.Early = early
                    ReportProcessingRow.Leave = leaves
                    Dim durationtotalduration As Integer = totalduration
                    ' Monthly totals use the same correction. Example: 605 minutes of work becomes
                    ' "10:05".
                    Dim durationtotalhour As Integer = durationtotalduration / 60
                    Dim durationtotalminutes As Integer = durationtotalduration Mod 60
                    If (durationtotalhour * 60) + durationtotalminutes > durationtotalduration Then
                        durationtotalhour -= 1
                    End If
                    ReportProcessingRow.TotalDuration = durationtotalhour & ":" & durationtotalminutes.ToString("00")
                    durationtotalhour = 0 : durationtotalminutes = 0
                    ' The break total reuses the same variables and split; 95 break minutes become
                    ' "1:35".
                    durationtotalduration = totalbreak
                    durationtotalhour = durationtotalduration / 60
                    durationtotalminutes = durationtotalduration Mod 60
                    If (durationtotalhour * 60) + durationtotalminutes > durationtotalduration Then
                        durationtotalhour -= 1
                    End If
                    ReportProcessingRow.TotalBreakHrs = durationtotalhour & ":" & durationtotalminutes.ToString("00")
                    ReportDataSet1.MonthlyStatusTable.Rows.Add(ReportProcessingRow)
                    intLoop += 1
                End While

                ' The monthly layouts get two tables: the per-employee status rows and the one-row
                ' Days header. Each name must match a dataset defined in the RDLC.
                ReportDataSource.Name = "ReportDataSet_MonthlyStatusTable"
                ReportDataSource.Value = ReportDataSet1.MonthlyStatusTable
                ReportDataSource2.Name = "ReportDataSet_Days"
                ReportDataSource2.Value = ReportDataSet1.Days
                ReportViewer1.LocalReport.DataSources.Clear()
                Select Case cmbReportType.Text
                    Case "Monthly Status Report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\MonthlyAttendance.rdlc"
                    Case "Detailed Status Report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\MonthlyAttendanceDetailed.rdlc"
                    Case "Detailed Status & Over stay Report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\MonthlyAttendanceDetailedOverStay.rdlc"
                    Case "Shift wise Status Report"
                        ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\MonthlyAttendance_ShiftWise.rdlc"
                End Select
                ReportViewer1.LocalReport.DataSources.Add(ReportDataSource)
                ReportViewer1.LocalReport.DataSources.Add(ReportDataSource2)

            ' One YearlySummary row per employee, each covering 1 January to 31 December of
            ' StartDate's year, so the range is the same on every pass.
            Case "YearlyReports"
                Dim ReportDataSet1 As New FenreNorLibrary.ReportDataSet
                Dim ReportDataSource As New Microsoft.Reporting.WebForms.ReportDataSource
                Dim dtEmployees As DataTable = AttendanceDataSet.Tables("Employees")
                Dim intLoop As Integer = 0
                Dim EmpCode As String = ""
                Dim EmpName As String = ""
                Dim EmpDept As String = ""
                While intLoop < dtEmployees.Rows.Count
                    Dim curEmployeeId As Integer = dtEmployees.Rows(intLoop)("Id")
                    EmpCode = dtEmployees.Rows(intLoop)("EmployeeId").ToString
                    EmpName = dtEmployees.Rows(intLoop)("EmployeeName").ToString
                    EmpDept = dtEmployees.Rows(intLoop)("DepartmentName").ToString

                    Dim FromDate As Date = New Date(StartDate.Year, 1, 1, 0, 0, 0, 0)
                    Dim ToDate As Date = FromDate.AddYears(1).AddDays(-1)
                    Dim ReportProcessingRow As FenreNorLibrary.ReportDataSet.YearlySummaryRow
                    ReportProcessingRow = ReportDataSet1.YearlySummary.NewRow()
                    ReportProcessingRow.EmployeeId = EmpCode
                    ReportProcessingRow.EmployeeName = EmpName
                    ReportProcessingRow.Department = EmpDept
                    ReportProcessingRow.Designation = dtEmployees.Rows(intLoop)("Designation")
                    ReportProcessingRow.EmployeementType = dtEmployees.Rows(intLoop)("EmploymentType")
                    ReportProcessingRow.Year = FromDate.Year
                    Dim objAttendance As New FenreNorLibrary.AttendanceManagement
                    ' Loads this employee's data for the year with the final flag set to True. The
                    ' code then expects SumOf* totals in the first "Attendance" row and one row
                    ' per leave type in "EmployeeLeaves".
                    objAttendance.LoadEmployeeDataSet(curEmployeeId, EmpCode, AttendanceDataSet, FromDate, ToDate, True)
                    ' An employee with no attendance row gets zero counts. HPCount is zero on both
                    ' paths.
                    If AttendanceDataSet.Tables("Attendance").Rows.Count > 0 Then
                        ReportProcessingRow.PresentCount = AttendanceDataSet.Tables("Attendance").Rows(0)("SumOfPresent")
                        ReportProcessingRow.AbsentCount = AttendanceDataSet.Tables("Attendance").Rows(0)("SumOfAbsent")
                        ReportProcessingRow.LateComingCount = AttendanceDataSet.Tables("Attendance").Rows(0)("SumOfLateComing")
                        ReportProcessingRow.EarlyGoingCount = AttendanceDataSet.Tables("Attendance").Rows(0)("SumOfEarlyGoing")
                        ReportProcessingRow.WOCount = AttendanceDataSet.Tables("Attendance").Rows(0)("SumOfWeeklyOff")
                        ReportProcessingRow.WOPCount = AttendanceDataSet.Tables("Attendance").Rows(0)("SumOfWeeklyOffPresent")
                        ReportProcessingRow.HolidaysCount = AttendanceDataSet.Tables("Attendance").Rows(0)("SumOfHoliday")
                        ReportProcessingRow.HPCount = 0
                    Else
                        ReportProcessingRow.PresentCount = 0
                        ReportProcessingRow.AbsentCount = 0
                        ReportProcessingRow.LateComingCount = 0
                        ReportProcessingRow.EarlyGoingCount = 0
                        ReportProcessingRow.WOCount = 0
                        ReportProcessingRow.HolidaysCount = 0
                        ReportProcessingRow.HPCount = 0
                    End If
                    ' Joins the leave rows as "type:total" pairs, each followed by a space. Rows
                    ' Casual with 2 and Sick with 1 give "Casual:2 Sick:1 ", and no rows leave an
                    ' empty string.
                    ReportProcessingRow.LeaveDetails = ""
                    For LeaveListCount As Integer = 0 To AttendanceDataSet.Tables("EmployeeLeaves").Rows.Count - 1
                        ReportProcessingRow.LeaveDetails = ReportProcessingRow.LeaveDetails & AttendanceDataSet.Tables("EmployeeLeaves").Rows(LeaveListCount)("LeaveType") & ":" & AttendanceDataSet.Tables("EmployeeLeaves").Rows(LeaveListCount)("TotalLeave") & " "
                    Next
                    ReportDataSet1.YearlySummary.Rows.Add(ReportProcessingRow)
                    intLoop += 1
                End While
                ReportDataSource.Name = "ReportDataSet_YearlySummary"
                ReportDataSource.Value = ReportDataSet1.YearlySummary
                ReportViewer1.LocalReport.DataSources.Clear()
                ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\YearlySummary.rdlc"
                ReportViewer1.LocalReport.DataSources.Add(ReportDataSource)
            ' Punch log report: reads device logs directly instead of AttendanceDataSet, over
            ' whole days from the start of StartDate to the last millisecond of EndDate.
            Case "PunchRecordsReport"
                Dim ReportDataSet1 As New FenreNorLibrary.ReportDataSet
                Dim ReportDataSource1 As New Microsoft.Reporting.WebForms.ReportDataSource
                Dim devicemngr As New FenreNorLibrary.DeviceManagement
                Dim DeviceLogs As New DataSet
                Dim FromDate As Date = New Date(StartDate.Year, StartDate.Month, StartDate.Day, 0, 0, 0, 0)
                Dim ToDate As Date = New Date(EndDate.Year, EndDate.Month, EndDate.Day, 23, 59, 59, 999)
                ' This loader receives the employee text boxes as typed and the checkboxes as
                ' Boolean values, unlike the attendance loaders, which get the edited text and the
                ' 0/1 flags.
                devicemngr.GetDeviceLogList(DeviceLogs, FromDate, ToDate, 0, txtEmployeeId.Text, chkEmployeeIdExact.Checked, txtEmployeeName.Text, chkEmployeeNameExact.Checked, 0, "DownloadDate", False)
                tmpCount = DeviceLogs.Tables(0).Rows.Count
                ' Copies each log into a PunchLogs row. Dates go through ToString and CDate, so
                ' they round-trip through the current culture's date text.
                For intLoop As Integer = 0 To tmpCount - 1
                    Dim ReportProcessingRow As FenreNorLibrary.ReportDataSet.PunchLogsRow
                    ReportProcessingRow = ReportDataSet1.PunchLogs.NewRow()
                    ReportProcessingRow.EmployeeId = DeviceLogs.Tables(0).Rows(intLoop)("UserId").ToString
                    ReportProcessingRow.EmployeeName = DeviceLogs.Tables(0).Rows(intLoop)("EmployeeName").ToString
                    ReportProcessingRow.Department = DeviceLogs.Tables(0).Rows(intLoop)("DepartmentName").ToString
                    ReportProcessingRow.DeviceName = DeviceLogs.Tables(0).Rows(intLoop)("DeviceName").ToString
                    ReportProcessingRow.DownloadDate = CDate(DeviceLogs.Tables(0).Rows(intLoop)("DownloadDate").ToString)
                    ReportProcessingRow.LogDate = CDate(DeviceLogs.Tables(0).Rows(intLoop)("LogDate").ToString)
                    ReportProcessingRow.FunctionCode = DeviceLogs.Tables(0).Rows(intLoop)("FunctionCode").ToString
                    ReportProcessingRow.ManualEntry = DeviceLogs.Tables(0).Rows(intLoop)("IsManual").ToString
                    ReportDataSet1.PunchLogs.Rows.Add(ReportProcessingRow)
                Next
                ' Any report text other than the two known names falls back to the employee-wise
                ' layout.
                If cmbReportType.Text = "Employee Wise Report" Then
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\PunchLogRecordsEmployeeWise.rdlc"
                ElseIf cmbReportType.Text = "Device Wise Report" Then
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\PunchLogRecords.rdlc"
                Else
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\PunchLogRecordsEmployeeWise.rdlc"
                End If
                ReportDataSource1.Name = "ReportDataSet_PunchLogs"
                ReportDataSource1.Value = ReportDataSet1.PunchLogs
                ReportViewer1.LocalReport.DataSources.Clear()
                ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
            ' Leave report: GetEmployeeLeaves gets the same range, company, department list,
            ' edited filter texts and flags as the attendance load, and each returned row becomes
            ' a Records row.
            Case "LeaveRecordsReport"
                Dim ReportDataSet1 As New FenreNorLibrary.ReportDataSet
                Dim ReportDataSource1 As New Microsoft.Reporting.WebForms.ReportDataSource
                Dim employeemngr As New FenreNorLibrary.EmployeeManagement

                Dim FilterDatatable As New DataSet
                employeemngr.GetEmployeeLeaves(FilterDatatable, StartDate, EndDate, CompanyId, DepartmentIds, txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456"), EmployeeIdExact, txtEmployeeName.Text.Replace("'", "").Replace("#", "@123456"), EmployeeNameExact)
                tmpCount = FilterDatatable.Tables(0).Rows.Count
                For intLoop As Integer = 0 To tmpCount - 1
                    Dim ReportProcessingRow1 As FenreNorLibrary.ReportDataSet.RecordsRow
                    ReportProcessingRow1 = ReportDataSet1.Records.NewRow()
                    ReportProcessingRow1.EmployeeId = FilterDatatable.Tables(0).Rows(intLoop)("EmployeeId").ToString
                    ReportProcessingRow1.EmployeeName = FilterDatatable.Tables(0).Rows(intLoop)("EmployeeName").ToString
                    ReportProcessingRow1.Department = FilterDatatable.Tables(0).Rows(intLoop)("DepartmentName").ToString
                    ReportProcessingRow1.DepartmentGrade = FilterDatatable.Tables(0).Rows(intLoop)("Grade").ToString
                    ReportProcessingRow1.Fromdate = CDate(FilterDatatable.Tables(0).Rows(intLoop)("FromDate").ToString)
                    ReportProcessingRow1.ToDate = CDate(FilterDatatable.Tables(0).Rows(intLoop)("ToDate").ToString)
                    ReportProcessingRow1.RecordType = FilterDatatable.Tables(0).Rows(intLoop)("LeaveType").ToString
                    ReportProcessingRow1.Reason = FilterDatatable.Tables(0).Rows(intLoop)("Reason").ToString
                    ReportProcessingRow1.Remark = FilterDatatable.Tables(0).Rows(intLoop)("Remark").ToString
                    ReportProcessingRow1.Status = FilterDatatable.Tables(0).Rows(intLoop)("Status").ToString
                    ReportProcessingRow1.ApprovedBy = FilterDatatable.Tables(0).Rows(intLoop)("ApprovedBy").ToString
                    ' ApprovedDate is set only when the source value is not DBNull, so records
                    ' without an approval date leave that column unset.
                    If Not IsDBNull(FilterDatatable.Tables(0).Rows(intLoop)("ApprovedDate")) Then ReportProcessingRow1.ApprovedDate = CDate(FilterDatatable.Tables(0).Rows(intLoop)("ApprovedDate").ToString)
                    ReportDataSet1.Records.Rows.Add(ReportProcessingRow1)
                Next
                ' Any report text other than the two known names falls back to the department
                ' layout.
                If cmbReportType.Text = "Employee Wise Report" Then
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\LeaveRecordsEmployeeWise.rdlc"
                ElseIf cmbReportType.Text = "Department Wise Report" Then
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\LeaveRecords.rdlc"
                Else
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\LeaveRecords.rdlc"
                End If
                ReportDataSource1.Name = "ReportDataSet_Records"
                ReportDataSource1.Value = ReportDataSet1.Records

                ReportViewer1.LocalReport.DataSources.Clear()
                ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
            ' On-duty report: the same filters and Records table as the leave report, with in and
            ' out times copied in place of a leave type.
            Case "OnDutyRecordsReport"
                Dim ReportDataSet1 As New FenreNorLibrary.ReportDataSet
                Dim ReportDataSource1 As New Microsoft.Reporting.WebForms.ReportDataSource
                Dim employeemngr As New FenreNorLibrary.EmployeeManagement

                Dim FilterDatatable As New DataSet
                employeemngr.GetEmployeeOnDuty(FilterDatatable, StartDate, EndDate, CompanyId, DepartmentIds, txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456"), EmployeeIdExact, txtEmployeeName.Text.Replace("'", "").Replace("#", "@123456"), EmployeeNameExact)
                tmpCount = FilterDatatable.Tables(0).Rows.Count
                For intLoop As Integer = 0 To tmpCount - 1
                    Dim ReportProcessingRow1 As FenreNorLibrary.ReportDataSet.RecordsRow
                    ReportProcessingRow1 = ReportDataSet1.Records.NewRow()
                    ReportProcessingRow1.EmployeeId = FilterDatatable.Tables(0).Rows(intLoop)("EmployeeId").ToString
                    ReportProcessingRow1.EmployeeName = FilterDatatable.Tables(0).Rows(intLoop)("EmployeeName").ToString
                    ReportProcessingRow1.Department = FilterDatatable.Tables(0).Rows(intLoop)("DepartmentName").ToString
                    ReportProcessingRow1.DepartmentGrade = FilterDatatable.Tables(0).Rows(intLoop)("Grade").ToString
                    ReportProcessingRow1.Fromdate = CDate(FilterDatatable.Tables(0).Rows(intLoop)("FromDate").ToString)
                    ReportProcessingRow1.InTime = CDate(FilterDatatable.Tables(0).Rows(intLoop)("InTime").ToString)
                    ReportProcessingRow1.ToDate = CDate(FilterDatatable.Tables(0).Rows(intLoop)("ToDate").ToString)
                    ReportProcessingRow1.OutTime = CDate(FilterDatatable.Tables(0).Rows(intLoop)("OutTime").ToString)
                    ReportProcessingRow1.Reason = FilterDatatable.Tables(0).Rows(intLoop)("Reason").ToString
                    ReportProcessingRow1.Remark = FilterDatatable.Tables(0).Rows(intLoop)("Remark").ToString
                    ReportProcessingRow1.Status = FilterDatatable.Tables(0).Rows(intLoop)("Status").ToString
                    ReportProcessingRow1.ApprovedBy = FilterDatatable.Tables(0).Rows(intLoop)("ApprovedBy").ToString
                    If Not IsDBNull(FilterDatatable.Tables(0).Rows(intLoop)("ApprovedDate")) Then ReportProcessingRow1.ApprovedDate = CDate(FilterDatatable.Tables(0).Rows(intLoop)("ApprovedDate").ToString)
                    ReportDataSet1.Records.Rows.Add(ReportProcessingRow1)
                Next
                If cmbReportType.Text = "Employee Wise Report" Then
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\OnDutyRecordsEmployeeWise.rdlc"
                ElseIf cmbReportType.Text = "Department Wise Report" Then
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\OnDutyRecords.rdlc"
                Else
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\OnDutyRecords.rdlc"
                End If
                ReportDataSource1.Name = "ReportDataSet_Records"
                ReportDataSource1.Value = ReportDataSet1.Records
                ReportViewer1.LocalReport.DataSources.Clear()
                ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
            ' Snapshot report: device logs are read for the exact window from btnOK_Click, not
            ' whole days. Each employee loaded into AttendanceDataSet is then matched by employee
            ' code, not internal Id.
            Case "PunchReportbyDateTimeReport"
                Dim ReportDataSet1 As New FenreNorLibrary.ReportDataSet
                Dim ReportDataSource1 As New Microsoft.Reporting.WebForms.ReportDataSource
                Dim devicemngr As New FenreNorLibrary.DeviceManagement
                Dim DeviceLogs As New DataSet
                Dim dtEmployees As DataTable = AttendanceDataSet.Tables("Employees")
                devicemngr.GetDeviceLogList(DeviceLogs, StartDate, EndDate, 0, txtEmployeeId.Text, chkEmployeeIdExact.Checked, txtEmployeeName.Text, chkEmployeeNameExact.Checked, 0, "DownloadDate", False)
                tmpCount = DeviceLogs.Tables(0).Rows.Count
                For intLoop As Integer = 0 To dtEmployees.Rows.Count - 1
                    Dim ReportProcessingRow As FenreNorLibrary.ReportDataSet.DailyAttendanceRow
                    ReportProcessingRow = ReportDataSet1.DailyAttendance.NewRow()
                    ReportProcessingRow.EmployeeId = dtEmployees.Rows(intLoop)("EmployeeId").ToString
                    ReportProcessingRow.EmployeeName = dtEmployees.Rows(intLoop)("EmployeeName").ToString
                    ReportProcessingRow.Departmentname = dtEmployees.Rows(intLoop)("DepartmentName").ToString
                    ReportProcessingRow.DepartmentGrade = dtEmployees.Rows(intLoop)("Grade").ToString
                    ReportProcessingRow.AttendanceDate = StartDate
                    ReportProcessingRow.PunchRecords = ""
                    Dim dvLog As New DataView(DeviceLogs.Tables(0))
                    ' The filter compares the log UserId with the employee code as a quoted
                    ' string.
                    dvLog.RowFilter = "UserId = '" & dtEmployees.Rows(intLoop)("EmployeeId") & "' "
                    ' With "Punched", only employees who have logs in the window are listed; with
                    ' "Not Punched", only those without. Any other choice lists everyone, marked
                    ' with one of the two statuses. PunchRecords collects the time of each
                    ' matching log in view order.
                    If cmbStatus.Text = "Punched" Then
                        If dvLog.Count > 0 Then
                            ReportProcessingRow.Status = "Punched"
                            For LogCount As Integer = 0 To dvLog.Count - 1
                                ReportProcessingRow.PunchRecords = ReportProcessingRow.PunchRecords & CDate(dvLog.ToTable.Rows(LogCount)("LogDate").ToString).ToString("HH:mm:ss;")
                            Next
                            ReportDataSet1.DailyAttendance.Rows.Add(ReportProcessingRow)
                        End If
                    ElseIf cmbStatus.Text = "Not Punched" Then
                        If dvLog.Count = 0 Then
                            ReportProcessingRow.Status = "Not Punched"
                            ReportDataSet1.DailyAttendance.Rows.Add(ReportProcessingRow)
                        End If
                    Else
                        If dvLog.Count > 0 Then
                            ReportProcessingRow.Status = "Punched"
                            For LogCount As Integer = 0 To dvLog.Count - 1
                                ReportProcessingRow.PunchRecords = ReportProcessingRow.PunchRecords & CDate(dvLog.ToTable.Rows(LogCount)("LogDate").ToString).ToString("HH:mm:ss;")
                            Next
                        Else
                            ReportProcessingRow.Status = "Not Punched"
                        End If
                        ReportDataSet1.DailyAttendance.Rows.Add(ReportProcessingRow)
                    End If
                Next
                ' All three status choices currently lead to the same layout file.
                If cmbStatus.Text = "Punched" Then
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_RandomPunch.rdlc"
                ElseIf cmbStatus.Text = "Not Punched" Then
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_RandomPunch.rdlc"
                Else
                    ReportViewer1.LocalReport.ReportPath = System.AppDomain.CurrentDomain.BaseDirectory & "\Reports\DailyAttendance_RandomPunch.rdlc"
                End If
                ReportDataSource1.Name = "ReportDataSet_DailyAttendance"
                ReportDataSource1.Value = ReportDataSet1.DailyAttendance
                ReportViewer1.LocalReport.DataSources.Clear()
                ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
            Case "Others"

        End Select

        ' The company header comes from the first row of the company details. Logo bytes are sent
        ' as a Base64 string parameter, or an empty string when the logo is null. Reading Rows(0)
        ' assumes the company exists.
        Dim objMasters As New FenreNorLibrary.Masters
        Dim ds As New DataSet
        objMasters.GetCompanyDetails(CompanyId, ds)
        Dim CompanyLogo As Microsoft.Reporting.WebForms.ReportParameter
        If Not IsDBNull(ds.Tables(0).Rows(0)("Logo")) Then
            CompanyLogo = New Microsoft.Reporting.WebForms.ReportParameter("CompanyLogo", Convert.ToBase64String(ds.Tables(0).Rows(0)("Logo")))
        Else
            CompanyLogo = New Microsoft.Reporting.WebForms.ReportParameter("CompanyLogo", "")
        End If
        Dim CompanyName As New Microsoft.Reporting.WebForms.ReportParameter("CompanyName", ds.Tables(0).Rows(0)("CompanyName").ToString)
        Dim GeneratedBy As New Microsoft.Reporting.WebForms.ReportParameter("GeneratedBy", "Administrator")
        Dim GeneratedDate As New Microsoft.Reporting.WebForms.ReportParameter("GeneratedDate", Now.ToString("dd-MMM-yyyy HH:mm"))
        ' mReportTitle is captured at the start of this method, so it names the report the user
        ' selected. FromDate and ToDate use the fields, so they show any monthly cap.
        Dim ReportName As New Microsoft.Reporting.WebForms.ReportParameter("ReportName", mReportTitle)
        Dim ParamFromDate As New Microsoft.Reporting.WebForms.ReportParameter("FromDate", StartDate.ToString("dd-MMM-yyyy"))
        Dim ParamToDate As New Microsoft.Reporting.WebForms.ReportParameter("ToDate", EndDate.ToString("dd-MMM-yyyy"))
        ReportViewer1.LocalReport.SetParameters(New Microsoft.Reporting.WebForms.ReportParameter() {CompanyLogo, CompanyName, GeneratedBy, GeneratedDate, ReportName, ParamFromDate, ParamToDate})
        ReportViewer1.LocalReport.EnableExternalImages = True


        Dim streamids As String() = Nothing
        Dim mimeType As String = ""
        Dim encoding As String = ""
        Dim extension As String = ""
        Dim format As String = ""
        ' The selected radio value is passed to Render as the output format. Render fills in
        ' mimeType and extension, which are used for the response headers below.
        format = RadioButtonList1.SelectedValue
        Dim warnings As Microsoft.Reporting.WebForms.Warning() = Nothing
        Dim pbreportBinary As [Byte]() = ReportViewer1.LocalReport.Render( _
            format, Nothing, mimeType, encoding, extension, streamids, warnings)
        ' Clearing the buffered response drops any page markup so only the report bytes are sent.
        ' The attachment file name is the report text plus the extension from Render, for example
        ' "Monthly Status Report.pdf" when the extension is "pdf". Response.End then stops the
        ' page so no HTML follows the file.
        Response.Buffer = True
        Response.Clear()
        Response.ContentType = mimeType
        Response.AddHeader("content-disposition", "attachment; filename=" & cmbReportType.Text & "." & extension)
        Response.BinaryWrite(pbreportBinary)
        Response.Flush()
        Response.End()
    End Sub
End Class
