Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Partial Class AddEdit_EmployeeAttendanceLogs
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Runs only on the first request, so the drop-downs are filled before the grid reads their
    ''' selected month and year; later refreshes come from btnGo_Click, which keeps the user's
    ''' selections.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Me.IsPostBack Then
            loadDropDownList()
            CreateGrid()
        End If
    End Sub
    Sub CreateGrid()
        Dim obj As New EmployeeManagement
        Dim objAtt As New AttendanceManagement
        Dim ds As New DataSet
        Dim EmployeeId As Integer = Request.QueryString("EmployeeId")
        Dim EmployeeCode As String = ""
        Dim TotalRows As Integer = 0

        ' The employee number from the query string is used to look up the employee, and the value
        ' in the first row's "EmployeeId" column becomes the code passed to the log query; this
        ' step needs at least one returned row.
        obj.GetEmployeeDetails(EmployeeId, ds, TotalRows)
        EmployeeCode = ds.Tables(0).Rows(0)("EmployeeId")

        Dim ds1 As New DataSet

        Dim StartDateTime As New Date
        Dim EndDateTime As New Date
        Dim Filter As String = ""

        ' A month value of 0 is the "All" entry added in loadDropDownList and selects the whole
        ' year.
        If drpMonth.SelectedValue = 0 Then
            StartDateTime = New Date(CInt(drpYear.SelectedValue), 1, 1, 0, 0, 0, 0)
            EndDateTime = New Date(CInt(drpYear.SelectedValue), 12, 31, 23, 59, 59, 999)

        Else
            StartDateTime = New Date(CInt(drpYear.SelectedValue), CInt(drpMonth.SelectedValue), 1, 0, 0, 0, 0)

            ' One month on, minus one millisecond, gives the last moment of the month: February
            ' 2024 gives 2024-02-01 to 2024-02-29 23:59:59.999.
            EndDateTime = StartDateTime.AddMonths(1).AddMilliseconds(-1)

        End If
        Try
            If drpMonth.SelectedValue = 0 Then
                StartDateTime = New Date(CInt(drpYear.SelectedValue), 1, 1, 0, 0, 0, 0)
                EndDateTime = New Date(CInt(drpYear.SelectedValue), 12, 31, 23, 59, 59, 999)

            Else
                StartDateTime = New Date(CInt(drpYear.SelectedValue), CInt(drpMonth.SelectedValue), 1, 0, 0, 0, 0)

                EndDateTime = StartDateTime.AddMonths(1).AddMilliseconds(-1)

            End If

            ' Only the date part goes into the filter, inside # date delimiters, so both bounds
            ' cover whole days.
            Filter &= "  AttendanceDate >= #" & StartDateTime.ToString("yyyy-MM-dd") & "# and "

            Filter &= "  AttendanceDate <= #" & EndDateTime.ToString("yyyy-MM-dd") & "# and "
            ' Each status choice adds one clause ending in "and ", so the clause after this block
            ' always completes the expression.
            If Not drpAttStatus.SelectedValue = "All" Then
                If drpAttStatus.SelectedValue = "Present" Then

                    Filter &= "Present > 0 and "

                ElseIf drpAttStatus.SelectedValue = "Absent" Then

                    Filter &= "Absent > 0 and "

                ElseIf drpAttStatus.SelectedValue = "Late Coming" Then
                    Filter &= "LateComing > 0 and "

                ElseIf drpAttStatus.SelectedValue = "Early Going" Then

                    Filter &= "EarlyGoing > 0 and "


                ElseIf drpAttStatus.SelectedValue = "On Leave" Then
                    Filter &= "LeaveDuration > 0 and "

                ElseIf drpAttStatus.SelectedValue = "On Onduty" Then

                    Filter &= "OnDuty > 0 and  "


                End If
            End If
            Filter &= " Attendance.EmployeeId >0 "


            Dim Outvar As Integer
            ' The last argument lists the columns in order. The cell indexes in grid1_RowDataBound
            ' match it: 7 LateComing, 8 EarlyGoing, 10 LeaveDetails, 11 OnDuty, and 12 to 14
            ' WorkDuration, OverStay and BreakHrs.
            objAtt.GetAttendanceLogs(ds1, Filter, 0, 0, "'E'" & EmployeeCode, "", 100000, 1, Outvar, Session("SystemUserId"), " AttendanceDate,EmployeeId,EmployeeCode,EmployeeName,ShiftCode,InTime,OutTime,LateComing,EarlyGoing,LeaveDuration,LeaveDetails,OnDuty,WorkDuration,OverStay,BreakHrs,Status")
            grid1.DataSource = ds1
            grid1.DataBind()
        Catch ex As Exception

        End Try


    End Sub


    Private Sub loadDropDownList()

        Dim obj As New Utilities
        Dim dtMonth As New DataTable

        obj.GetMonthList(dtMonth)

        Dim dr1 As DataRow
        ' The "All" row with value 0 is inserted first, so it appears at the top of the list and
        ' is chosen by default.
        dr1 = dtMonth.NewRow()

        dr1("Month") = 0
        dr1("MonthLong") = "All"
        dtMonth.Rows.InsertAt(dr1, 0)

        drpMonth.DataSource = dtMonth
        drpMonth.DataTextField = "MonthLong"
        drpMonth.DataValueField = "Month"
        drpMonth.SelectedValue = 0
        drpMonth.DataBind()


        Dim dt1 As New DataTable

        ' The list starts 20 years before the current year, and index 20 below matches that
        ' offset.
        obj.GetYearList(dt1, Date.Now.Year - 20, 41)

        drpYear.DataSource = dt1
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()

        ' Year and month from the query string, when present, replace the defaults after binding.
        If Request.QueryString("EmpODYear") IsNot Nothing Then
            drpYear.SelectedValue = Request.QueryString("EmpODYear")

        End If
        If Request.QueryString("EmpODMonth") IsNot Nothing Then
            drpMonth.SelectedValue = Request.QueryString("EmpODMonth")

        End If

    End Sub

    Protected Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click

        CreateGrid()
    End Sub

    Protected Sub grid1_RowDataBound(sender As Object, e As Obout.Grid.GridRowEventArgs) Handles grid1.RowDataBound

        Try
            ' Counts in cells 7, 8 and 11 are shown as Yes or No. Each has its own Try, so text
            ' that isn't a number stays unchanged and the other cells are still converted.
            If CInt(e.Row.Cells(7).Text) > 0 Then '' late coming

                e.Row.Cells(7).Text = "Yes"
            Else

                e.Row.Cells(7).Text = "No"


            End If
        Catch ex As Exception

        End Try

        Try
            If CInt(e.Row.Cells(8).Text) > 0 Then '' early going


                e.Row.Cells(8).Text = "Yes"


            Else
                e.Row.Cells(8).Text = "No"

            End If


        Catch ex As Exception

        End Try


        Try
            If CInt(e.Row.Cells(11).Text) > 0 Then ''  OD

                e.Row.Cells(11).Text = "Yes"

            Else
                e.Row.Cells(11).Text = "No"

            End If


        Catch ex As Exception

        End Try

        Try

            If Not String.IsNullOrEmpty(e.Row.Cells(10).Text) > 0 Then
                e.Row.Cells(10).Text = e.Row.Cells(10).Text.TrimEnd(";"c)
            End If

        Catch ex As Exception
        End Try

        ' Minutes become h:mm unless the text already has a colon or isn't numeric.
        If Not e.Row.Cells(12).Text.Contains(":") AndAlso IsNumeric(e.Row.Cells(12).Text) Then
            If CInt(e.Row.Cells(12).Text) > 0 Then
                Dim x As Integer = CInt(e.Row.Cells(12).Text)
                Dim hour As Integer = x / 60
                Dim minute As Integer = x Mod 60
                ' Assigning x / 60 to an Integer rounds rather than truncates. For x = 90, 1.5
                ' rounds to 2 and 2*60+30 = 150 > 90, so hour drops to 1, giving "1:30". For x =
                ' 150, 2.5 rounds to 2 and the result stays "2:30".
                If (hour * 60) + minute > x Then
                    hour = hour - 1
                End If
                e.Row.Cells(12).Text = hour & ":" & minute.ToString("00")

            End If
        End If


        If Not e.Row.Cells(13).Text.Contains(":") AndAlso IsNumeric(e.Row.Cells(13).Text) Then
            If CInt(e.Row.Cells(13).Text) > 0 Then
                Dim x As Integer = CInt(e.Row.Cells(13).Text)
                Dim hour As Integer = x / 60
                Dim minute As Integer = x Mod 60
                If (hour * 60) + minute > x Then
                    hour = hour - 1
                End If
                e.Row.Cells(13).Text = hour & ":" & minute.ToString("00")

            End If
        End If

        If Not e.Row.Cells(14).Text.Contains(":") AndAlso IsNumeric(e.Row.Cells(14).Text) Then
            If CInt(e.Row.Cells(14).Text) > 0 Then
                Dim x As Integer = CInt(e.Row.Cells(14).Text)
                Dim hour As Integer = x / 60
                Dim minute As Integer = x Mod 60
                If (hour * 60) + minute > x Then
                    hour = hour - 1
                End If
                e.Row.Cells(14).Text = hour & ":" & minute.ToString("00")

            End If
        End If

    End Sub
End Class
