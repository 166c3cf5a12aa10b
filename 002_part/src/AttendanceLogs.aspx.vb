' Shows a paged list of attendance records for a chosen year or month, optionally narrowed by
' attendance status, company, department, employee code and name. Session values PageNumber,
' PageSize, TotalRecords and TotalPages carry paging state between postbacks. Each navigation
' button moves PageNumber, and DoPaging clamps it against the page count of the previous query.
' CreateGrid then builds the filter, fetches that page and recomputes the totals, and DoPaging
' updates the range label and button states from them. The first request fills the dropdowns, sets
' the LeaveEdit and LeaveDelete session flags from the user's permissions and shows page one,
' while RowDataBound rewrites some cells as Yes/No flags or hours:minutes text.
Imports FenreNorLibrary
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Linq
Imports System.Web
Imports System.Data
Imports System.Convert
Imports System.Math
Imports Obout.Grid

Partial Class AttendanceLogs
    Inherits System.Web.UI.Page
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Only the first request fills the dropdowns and loads page one; on postbacks the button
        ' and dropdown handlers drive the grid, and refilling the lists here would reset the
        ' user's selections to their defaults.
        If IsPostBack = False Then
            LoadDropDownList()
            Session("LeaveEdit") = "Edit"
            Session("LeaveDelete") = "Delete"
            ' The flags keep "Edit" and "Delete" if the permissions contain either MainAdmin or
            ' chkManageLeaveRecords; they are blanked only when both are missing.
            If Not Session("LoggedInUserPermissions").Contains("MainAdmin") Then
                If Not Session("LoggedInUserPermissions").Contains("chkManageLeaveRecords") Then
                    Session("LeaveEdit") = ""
                    Session("LeaveDelete") = ""
                End If
            End If

            ' Takes the same path as pressing First: PageNumber becomes 1, then DoPaging runs.
            btnFirst_Click(sender, e)
        End If
    End Sub
    Public Sub CreateGrid()
        Dim Am As New AttendanceManagement
        Dim attendanceDS As New DataSet
        Dim CompanyId As Integer = 0
        Dim DepartmentId As Integer = 0
        Dim CodeFilter As String = txtId.Text
        Dim NameFilter As String = txtName.Text
        ' The 500000 initial value never reaches the fetch, because a parsable page size replaces
        ' it and any parse failure falls back to 100.
        Dim PageSize As Integer = 500000
        Dim PageNumber As Integer = CType(Session("PageNumber"), Integer)
        Dim TotalRecords As Integer = 0
        Try
            PageSize = CType(txtPageSize.Text, Integer)
        Catch ex As Exception
            PageSize = 100
        End Try
        ' Stored so DoPaging can compute the first row number for the range label.
        Session("PageSize") = PageSize
        Dim strFilter As String = ""
        Try
            Dim ThisDate1, ThisDate2 As DateTime
            ' Month value 0 is the "All" row added in LoadDropDownList and selects the whole year;
            ' otherwise the range is one calendar month, e.g. February 2024 gives 2024-02-01 00:00
            ' to 2024-02-29 23:59:59.999.
            If CType(drpMonth.SelectedValue, Integer) = 0 Then
                ThisDate1 = New DateTime(CType(drpYear.SelectedValue, Integer), 1, 1, 0, 0, 0, 0)
                ThisDate2 = New DateTime(CType(drpYear.SelectedValue, Integer), 12, 31, 23, 59, 59, 999)
            Else
                ThisDate1 = New DateTime(CType(drpYear.SelectedValue, Integer), CType(drpMonth.SelectedValue, Integer), 1, 0, 0, 0, 0)
                ThisDate2 = ThisDate1.AddMonths(1).AddMilliseconds(-1)
            End If

            ' Only the date part of each bound is written, so the upper bound becomes #2024-02-29#
            ' and the time of day on ThisDate2 does not reach the filter.
            strFilter = strFilter & "  AttendanceDate >= #" & ThisDate1.ToString("yyyy-MM-dd") & "# and "
            strFilter = strFilter & "  AttendanceDate <= #" & ThisDate2.ToString("yyyy-MM-dd") & "# and "
            ' Each status adds one column > 0 test ending in "and"; "All" adds none.
            If drpAttStatus.SelectedValue <> "All" Then
                If drpAttStatus.SelectedValue = "Present" Then
                    strFilter = strFilter & "Present > 0 and "
                ElseIf drpAttStatus.SelectedValue = "Absent" Then
                    strFilter = strFilter & "Absent > 0 and "
                ElseIf drpAttStatus.SelectedValue = "Late Coming" Then
                    strFilter = strFilter & "LateComing > 0 and "
                ElseIf drpAttStatus.SelectedValue = "Early Going" Then
                    strFilter = strFilter & "EarlyGoing > 0 and "
                ElseIf drpAttStatus.SelectedValue = "On Leave" Then
                    strFilter = strFilter & "LeaveDuration > 0 and "
                ElseIf drpAttStatus.SelectedValue = "On Onduty" Then
                    strFilter = strFilter & "OnDuty > 0 and  "
                End If
            End If
            ' Always appended last, so the trailing "and" from the earlier clauses has a
            ' right-hand side.
            strFilter = strFilter & " Attendance.EmployeeId >0 "
            ' An empty or non-numeric selection leaves the id at 0, the same value as the "-
            ' Select -" row.
            Try
                CompanyId = CType(drpCompny.SelectedValue, Integer)
            Catch ex As Exception
            End Try
            ' The department list stays empty until a company is picked, so the cast fails here
            ' and DepartmentId stays 0.
            Try
                DepartmentId = CType(drpDepartment.SelectedValue, Integer)
            Catch ex As Exception
            End Try
            ' TotalRecords goes in as 0 and is read after the call to derive the page count; the
            ' last argument is the comma-separated list of requested columns.
            Am.GetAttendanceLogs(attendanceDS, strFilter, CompanyId, DepartmentId, CodeFilter, NameFilter, PageSize, PageNumber, TotalRecords,
                      CType(Session("SystemUserId"), Integer), " AttendanceDate,EmployeeId,EmployeeCode,EmployeeName" &
                       ",ShiftCode,InTime,OutTime,LateComing,EarlyGoing,LeaveDuration,LeaveDetails,OnDuty,WorkDuration,OverStay,BreakHrs,Status")
            grid1.DataSource = attendanceDS
            grid1.DataBind()
            Session("TotalRecords") = TotalRecords
            ' Dividing with / gives a Double that is rounded to the nearest integer with halves to
            ' even, so the check below rounds up. For example, 250 records at 100 per page gives
            ' 2.5, which rounds to 2, and 250 > 200 makes it 3, while 260 gives 2.6, which rounds
            ' to 3, and 260 > 300 fails, leaving 3.
            Dim TmpPages As Integer = TotalRecords / PageSize
            If (TotalRecords > (TmpPages * PageSize)) Then
                TmpPages = TmpPages + 1
            End If
            Session("TotalPages") = TmpPages
        Catch ex As Exception
            Session("TotalRecords") = 0
            Session("TotalPages") = 0
            grid1.DataSource = New DataTable()
            grid1.DataBind()
            ClientScript.RegisterStartupScript(Me.GetType(), "AttendanceLoadError", "alert('Attendance logs could not be loaded.');", True)
        End Try
    End Sub
    Public Sub LoadDropDownList()
        Dim am As New Masters
        Dim cat As New DataSet
        am.GetCompanies(cat, CType(Session("SystemUserId"), Integer))
        ' A placeholder with id 0 heads the list; CreateGrid sends 0 as the company id while it is
        ' selected.
        Dim newRow = cat.Tables(0).NewRow()
        newRow("CompanyId") = 0
        newRow("CompanyName") = "- Select -"
        cat.Tables(0).Rows.InsertAt(newRow, 0)
        drpCompny.DataSource = cat
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()
        drpCompny.SelectedValue = 0
        '--------------------------------------------------------------
        Dim ad As New Utilities
        Dim dtMonth As New DataTable
        ad.GetMonthList(dtMonth)
        newRow = dtMonth.NewRow()
        newRow("Month") = 0
        newRow("MonthLong") = "All"
        dtMonth.Rows.InsertAt(newRow, 0)
        drpMonth.DataSource = dtMonth
        drpMonth.DataTextField = "MonthLong"
        drpMonth.DataValueField = "Month"
        ' Month 0 is the "All" choice that CreateGrid treats as the full year; setting
        ' SelectedValue before DataBind works because the list control applies it once its items
        ' are bound.
        drpMonth.SelectedValue = 0
        drpMonth.DataBind()
        Dim dt As New DataTable
        ' Requests 41 years starting 20 years back.
        ad.GetYearList(dt, Now.Year - 20, 41)
        drpYear.DataSource = dt
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        ' If the list runs upward one year per row, index 20 is the current year.
        drpYear.SelectedIndex = 20
        drpYear.DataBind()
    End Sub
    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Company 0 is the placeholder, so the department list is emptied, which makes CreateGrid
        ' fall back to DepartmentId 0.
        If CType(drpCompny.SelectedValue, Double) = 0 Then
            drpDepartment.DataSource = Nothing
            drpDepartment.Items.Clear()
        Else
            Dim am As New Masters
            Dim cat As New DataSet
            am.GetDepartments(CType(drpCompny.SelectedValue, Integer), "", cat)
            ' Same placeholder pattern as companies: department 0 is what CreateGrid sends while
            ' this row is chosen.
            Dim newRow = cat.Tables(0).NewRow()
            newRow("DepartmentId") = 0
            newRow("DepartmentName") = "- Select -"
            cat.Tables(0).Rows.InsertAt(newRow, 0)
            drpDepartment.DataSource = cat
            drpDepartment.DataTextField = "DepartmentName"
            drpDepartment.DataValueField = "DepartmentId"
            drpDepartment.DataBind()
        End If
    End Sub
    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        ' A new filter always opens on page 1.
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub
    Protected Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFirst.Click
        Session("PageNumber") = 1
        DoPaging()
    End Sub
    Protected Sub btnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrev.Click
        ' Floors at 1; the upper end is left to DoPaging.
        Session("PageNumber") = Session("PageNumber") - 1
        If Session("PageNumber") < 1 Then
            Session("PageNumber") = 1
        End If
        DoPaging()
    End Sub
    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        ' No cap here, because DoPaging lowers a page past TotalPages back to the last page.
        Session("PageNumber") = Session("PageNumber") + 1
        DoPaging()
    End Sub
    Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLast.Click
        ' TotalPages comes from the last query, so this opens the last page of that result.
        Session("PageNumber") = Session("TotalPages")
        DoPaging()
    End Sub
    Protected Sub btnPageSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPageSize.Click
        ' A new page size changes the page count, so paging restarts at page 1.
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub
    Public Sub DoPaging()
        Dim PageNumber As Integer = Session("PageNumber")
        Dim TotalPages As Integer = Session("TotalPages")
        ' Clamps against TotalPages from the previous query, before CreateGrid refreshes it. On
        ' the first load TotalPages is unset and reads as 0, so the page first drops to 0 and the
        ' next check lifts it to 1.
        If PageNumber >= TotalPages Then
            PageNumber = TotalPages
        End If
        If PageNumber <= 0 Then
            PageNumber = 1
        End If
        Session("PageNumber") = PageNumber
        CreateGrid()
        TotalPages = Session("TotalPages")
        Dim i As Integer = Session("TotalRecords")
        Dim PageSize As Integer = Session("PageSize")
        ' First row number of this page, e.g. page 3 at 100 per page gives 201; it is capped at
        ' TotalRecords, so an empty result reads 0 rather than 1.
        Dim DisplayNumber As Integer = (PageSize * (PageNumber - 1)) + 1
        If DisplayNumber > i Then
            DisplayNumber = i
        End If
        ' The end is first + rows shown - 1, e.g. 201 + 50 - 1 = 250, and Max keeps it from
        ' falling below the start when the grid is empty, giving "0 to 0 of 0".
        lblPage.Text = "Displaying " & DisplayNumber & " to " & Max(DisplayNumber, DisplayNumber - 1 + grid1.Rows.Count) & " of " & i & " records"
        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True
        ' First and Prev are off on page 1, and Next and Last are off on the last page, so with a
        ' single page all four are off.
        If PageNumber = 1 Then
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If
        If PageNumber = TotalPages Then
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If
    End Sub
    Protected Sub grid1_RowDataBound(ByVal sender As Object, ByVal e As GridRowEventArgs) Handles grid1.RowDataBound
        Try
            ' A cell whose text is not an integer makes the cast throw and keeps its text; a
            ' positive count shows Yes, and zero or negative shows No. Cells 8 and 11 below follow
            ' the same rule.
            If CType(e.Row.Cells(7).Text, Integer) > 0 Then
                e.Row.Cells(7).Text = "Yes"
            Else
                e.Row.Cells(7).Text = "No"
            End If
        Catch ex As Exception
        End Try
        Try
            If CType(e.Row.Cells(8).Text, Integer) > 0 Then
                e.Row.Cells(8).Text = "Yes"
            Else
                e.Row.Cells(8).Text = "No"
            End If
        Catch ex As Exception
        End Try
        Try
            If CType(e.Row.Cells(11).Text, Integer) > 0 Then
                e.Row.Cells(11).Text = "Yes"
            Else
                e.Row.Cells(11).Text = "No"
            End If
        Catch ex As Exception
        End Try
        Try
            If Not String.IsNullOrEmpty(e.Row.Cells(10).Text) > 0 Then
                ' TrimEnd removes every trailing semicolon, e.g. "Sick;Casual;;" becomes
                ' "Sick;Casual", while inner separators stay.
                e.Row.Cells(10).Text = e.Row.Cells(10).Text.TrimEnd(";"c)
            End If
        Catch ex As Exception
        End Try
        ' Text already containing a colon, or not a number, is left unchanged. Zero
        ' minutes keep their original text.
        If Not e.Row.Cells(12).Text.Contains(":") AndAlso IsNumeric(e.Row.Cells(12).Text) Then
            ' Converts a minute count to H:MM. Because d / 60 is a Double that CType rounds to the
            ' nearest integer, the hour can come out one too high, and the check undoes that. For
            ' example, 90 gives 1.5, which rounds to 2 with remainder 30, and since 150 > 90 the
            ' hour drops to 1, giving "1:30"; 50 gives 1, then 0, giving "0:50".
            If CType(e.Row.Cells(12).Text, Integer) > 0 Then
                Dim d As Integer = CType(e.Row.Cells(12).Text, Integer)
                Dim d1 As Double = d / 60
                Dim d2 As Double = d Mod 60
                Dim i1 As Integer = CType(d1, Integer)
                Dim i2 As Integer = CType(d2, Integer)
                If (i1 * 60 + i2) > d Then
                    i1 = i1 - 1
                End If
                e.Row.Cells(12).Text = i1 & ":" & i2.ToString("00")
            End If
        End If
        ' Same minutes-to-H:MM conversion as cell 12, applied to cell 13.
        If Not e.Row.Cells(13).Text.Contains(":") AndAlso IsNumeric(e.Row.Cells(13).Text) Then
            If CType(e.Row.Cells(13).Text, Integer) > 0 Then
                Dim d As Integer = CType(e.Row.Cells(13).Text, Integer)
                Dim d1 As Double = d / 60
                Dim d2 As Double = d Mod 60
                Dim i1 As Integer = CType(d1, Integer)
                Dim i2 As Integer = CType(d2, Integer)
                If (i1 * 60 + i2) > d Then
                    i1 = i1 - 1
                End If
                e.Row.Cells(13).Text = i1 & ":" & i2.ToString("00")
            End If
        End If
        ' Same conversion again, for cell 14.
        If Not e.Row.Cells(14).Text.Contains(":") AndAlso IsNumeric(e.Row.Cells(14).Text) Then
            If CType(e.Row.Cells(14).Text, Integer) > 0 Then
                Dim d As Integer = CType(e.Row.Cells(14).Text, Integer)
                Dim d1 As Double = d / 60
                Dim d2 As Double = d Mod 60
                Dim i1 As Integer = CType(d1, Integer)
                Dim i2 As Integer = CType(d2, Integer)
                If (i1 * 60 + i2) > d Then
                    i1 = i1 - 1
                End If
                e.Row.Cells(14).Text = i1 & ":" & i2.ToString("00")
            End If
        End If
    End Sub
End Class
