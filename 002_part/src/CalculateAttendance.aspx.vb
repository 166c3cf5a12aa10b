' Runs attendance calculation for the employees of one company over a date range. On first load it
' fills the company list and sets the range to run from the first of the current month to today.
' It then loads that company's departments, all selected; changing the company reloads them. The
' OK click orders the dates and stops if a sampled day is frozen. It then builds a department
' filter and loads an Employees data set, and calls CalculateEmployeeAttendance once per employee
' whose employment overlaps the range. Finally it reports the row count and the elapsed seconds.
Imports System.Web
Partial Class CalculateAttendance
    Inherits OboutInc.oboutAJAXPage
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Me.IsPostBack Then
            Dim objMasters As New FenreNorLibrary.Masters
            Dim dstData As New DataSet
            ' The companies offered depend on the signed-in user id held in session.
            objMasters.GetCompanies(dstData, CInt(Session("SystemUserId")))
            drpCompany.DataTextField = "CompanyName"
            drpCompany.DataValueField = "CompanyId"
            drpCompany.DataSource = dstData.Tables(0)
            drpCompany.DataBind()
            drpCompany.SelectedIndex = 0
            ' Formatting with a fixed day of 01 gives the first day of the current month.
            calFromDate.SelectedDate = CDate(Now.ToString("yyyy-MM-01"))
            calToDate.SelectedDate = CDate(Now.ToString("yyyy-MM-dd"))
            LoadDepartments()
        End If
    End Sub
    Protected Sub drpCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompany.SelectedIndexChanged
        LoadDepartments()
    End Sub
    ''' <summary>
    ''' Rebinds the department list for the selected company and selects every department, so by
    ''' default the calculation covers the whole company.
    ''' </summary>
    Sub LoadDepartments()
        Dim objMasters As New FenreNorLibrary.Masters
        Dim dstData As New DataSet
        objMasters.GetDepartments(CInt(drpCompany.SelectedValue), "", dstData)
        lstDepartments.DataSource = dstData.Tables(0)
        lstDepartments.DataValueField = "DepartmentId"
        lstDepartments.DataTextField = "DepartmentName"
        lstDepartments.DataBind()
        SelectAllDepartments(True)
    End Sub
    Sub SelectAllDepartments(ByVal status As Boolean)
        For intCounter As Integer = 0 To lstDepartments.Items.Count - 1
            lstDepartments.Items(intCounter).Selected = status
        Next
    End Sub
    Protected Sub lnkSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkSelectAll.Click
        SelectAllDepartments(True)
    End Sub
    Protected Sub lnkDeselctAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkDeselctAll.Click
        SelectAllDepartments(False)
    End Sub
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim intCompanyId As Integer = CInt(drpCompany.SelectedValue)
        Dim dtmFromDate As Date = calFromDate.SelectedDate
        Dim dtmToDate As Date = calToDate.SelectedDate
        Dim strDepartmentFilter As String = ""
        ' The dates are swapped when given in reverse, so the rest of the method can rely on from
        ' being no later than to.
        If dtmFromDate > dtmToDate Then
            Dim dtmTemp As Date = dtmFromDate
            dtmFromDate = dtmToDate
            dtmToDate = dtmTemp
        End If

        Dim dtmCurrentDate As Date = dtmFromDate
        Dim objMasters As New FenreNorLibrary.Masters
        Dim intIsFreezed As Integer
        ' Only sample days are checked, stepping one month at a time from the start date. A range
        ' from the 15th of one month to the 10th two months later checks the 15th of the first two
        ' months here. Because the loop test is strict, the end date is checked separately below.
        While dtmCurrentDate < dtmToDate
            objMasters.CheckIsFreezed(dtmCurrentDate.ToString("yyyy-MM-dd"), intIsFreezed)
            If intIsFreezed = 1 Then
                ltlMessage.Text = "Can't calculate as attendance is freezed for the day " & dtmCurrentDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                Exit Sub
            End If
            dtmCurrentDate = dtmCurrentDate.AddMonths(1)
        End While
        objMasters.CheckIsFreezed(dtmToDate.ToString("yyyy-MM-dd"), intIsFreezed)
        If intIsFreezed = 1 Then
            ltlMessage.Text = "Can't calculate as attendance is freezed for the day " & dtmToDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            Exit Sub
        End If

        Dim intItemCounter As Integer
        Dim intSelectedCounts As Integer
        ' Builds a bracketed list of the selected ids. Each id is followed by a comma, and the
        ' closing 0 completes the list, so ids 3 and 7 give "(3,7,0)" and no selection gives
        ' "(0)".
        strDepartmentFilter = "("
        intItemCounter = 0
        intSelectedCounts = 0
        While intItemCounter < lstDepartments.Items.Count
            If lstDepartments.Items(intItemCounter).Selected = True Then
                intSelectedCounts = intSelectedCounts + 1
                strDepartmentFilter = strDepartmentFilter & lstDepartments.Items(intItemCounter).Value & ","
            End If
            intItemCounter = intItemCounter + 1
        End While
        strDepartmentFilter = strDepartmentFilter & "0)"
        ' The 25-department limit applies only to a partial selection; selecting none or all is
        ' never rejected.
        If Not (intSelectedCounts = lstDepartments.Items.Count) And Not (intSelectedCounts = 0) Then
            If intSelectedCounts > 25 Then
                ltlMessage.Text = "Maximum 25 departments can be selected"
                Exit Sub
            End If
        End If
        ' When every department is selected, an empty filter is passed instead of the list.
        If intSelectedCounts = lstDepartments.Items.Count Then strDepartmentFilter = ""

        Dim dstData As New DataSet
        Dim objAttendance As New FenreNorLibrary.AttendanceManagement
        Dim intPresentFromDatePart As Integer = 0
        Dim intPresentToDatePart As Integer = 0
        Dim intCount As Integer
        ' Each exact-match checkbox becomes a 1/0 flag passed beside its search text.
        If chkEmployeeIdExact.Checked Then intPresentFromDatePart = 1
        If chkEmployeeNameExact.Checked Then intPresentToDatePart = 1
        ' Apostrophes are removed and each # becomes a fixed token in both search texts before
        ' they are passed on.
        objAttendance.LoadAttendanceDataSet(intCompanyId, strDepartmentFilter, txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456"), intPresentFromDatePart, txtEmployeeName.Text.Replace("'", "").Replace("#", "@123456"), intPresentToDatePart, dstData, dtmFromDate, dtmToDate)
        intCount = 0

        Dim intTotalRecordsToProcess As Integer = dstData.Tables("Employees").Rows.Count
        Dim datStartTime As DateTime = Now
        Dim datEndTime As DateTime = Now
        While intCount < intTotalRecordsToProcess
            Dim datEmployeeFromDate As Date = dtmFromDate
            Dim datEmployeeToDate As Date = dtmToDate
            ' The employee's range is clipped to the joining date (DOJ) and the leaving date (DOR)
            ' when these fall inside the requested range.
            If CDate(dstData.Tables("Employees").Rows(intCount)("DOJ")) > dtmFromDate Then datEmployeeFromDate = (CDate(dstData.Tables("Employees").Rows(intCount)("DOJ")))
            If CDate(dstData.Tables("Employees").Rows(intCount)("DOR")) < dtmToDate Then datEmployeeToDate = (CDate(dstData.Tables("Employees").Rows(intCount)("DOR")))
            ' A 1900-01-01 or 3000-01-01 value is treated as no date. For example, a DOR of
            ' 1900-01-01 is first taken as earlier than the end date, and is reset here to the
            ' requested end.
            If CDate(datEmployeeToDate) = CDate("1900-01-01") Or CDate(datEmployeeToDate) = CDate("3000-01-01") Then datEmployeeToDate = dtmToDate
            If CDate(datEmployeeFromDate) = CDate("1900-01-01") Or CDate(datEmployeeFromDate) = CDate("3000-01-01") Then datEmployeeFromDate = dtmFromDate
            ' Employees whose clipped range does not overlap the requested range are skipped, but
            ' they still count in the total reported.
            If datEmployeeFromDate <= dtmToDate And datEmployeeToDate >= dtmFromDate Then
                objAttendance.CalculateEmployeeAttendance(CInt(dstData.Tables("Employees").Rows(intCount)("Id")), dstData, datEmployeeFromDate, datEmployeeToDate, True, True)
            End If
            intCount = intCount + 1
            datEndTime = Now
        End While
        ' One second is added to the measured time, so an empty run, where start and end are the
        ' same moment, reports "1 Second.".
        Dim strDifference As String = (DateDiff(DateInterval.Second, datStartTime, datEndTime) + 1).ToString
        If strDifference <> "1" Then
            strDifference = strDifference & " Seconds."
        Else
            strDifference = strDifference & " Second."
        End If
        ltlMessage.Text = "Completed attendance calculation for " & (intTotalRecordsToProcess).ToString & " employee records in " & strDifference
    End Sub
End Class
