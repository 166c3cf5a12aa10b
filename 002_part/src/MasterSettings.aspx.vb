''' <summary>
''' Drives a two-panel settings page: the MenuType query string picks either the default shift panel
''' or the attendance rules panel, and only that panel is filled and saved. On first load, Page_Load
''' builds the hour and minute dropdowns, reads row 0 of table 0 from Masters.GetMasterSettings,
''' copies its columns into the controls, then calls the checkbox and formula handlers directly so
''' that enabled states match the loaded values. The save handlers validate the controls, turn
''' checkboxes into 0/1 flags or "True"/"False" text, and call the Masters update methods. After an
''' update, a result of 1 in m is shown as an error. The record ids sit in labels so they can be
''' read back on save.
''' </summary>
Public Class MasterSettings
Inherits System.Web.UI.Page

''' <summary>
''' Page fields start at 0 on every request because ASP.NET builds a new page instance each time;
''' the save handlers reload them from lblShiftId and lblAttendanceRuleId.
''' </summary>
Public ShiftId As Integer
    Public AttendanceRuleId As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strMenutype As String = ""
        Try
            ' A missing MenuType gives Nothing, which does not equal "DefaultShifts", so the
            ' attendance rules panel is the default.
            strMenutype = Request.QueryString("MenuType")
        Catch ex As Exception
            strMenutype = ""
        End Try

        ' Visibility is set on every request, postbacks included, so the panel shown always
        ' follows the current MenuType.
        If strMenutype = "DefaultShifts" Then
            DefaultAttRules.Visible = False
            DefaultShifts.Visible = True

        Else
            DefaultAttRules.Visible = True
            DefaultShifts.Visible = False

        End If

        ' Dropdown items and loaded values are set only on the first request; on postback the
        ' controls keep their state, and adding the items again would duplicate them.
        If Not IsPostBack Then

            If strMenutype = "DefaultShifts" Then
                ShiftId = 0
                Dim i As Integer = 0

                ' Hours are padded to two digits ("00" to "23") so they match
                ' DateTime.ToString("HH"); for example, 7 becomes "07". Values of 10 and above are
                ' added as integers and become "10" to "23".
                While (i < 24)
                    If i < 10 Then
                        Me.drpInTimeHr.Items.Add("0" & i)
                        Me.drpOutTimeHr.Items.Add("0" & i)
                        Me.drpBreak1InTimeHr.Items.Add("0" & i)
                        Me.drpBreak1OutTimeHr.Items.Add("0" & i)
                        Me.drpBreak2InTimeHr.Items.Add("0" & i)
                        Me.drpBreak2OutTimeHr.Items.Add("0" & i)
                    Else
                        Me.drpInTimeHr.Items.Add(i)
                        Me.drpOutTimeHr.Items.Add(i)
                        Me.drpBreak1InTimeHr.Items.Add(i)
                        Me.drpBreak1OutTimeHr.Items.Add(i)
                        Me.drpBreak2InTimeHr.Items.Add(i)
                        Me.drpBreak2OutTimeHr.Items.Add(i)


                    End If
                    i += 1
                End While

                i = 0
                ' Minutes "00" to "59" are padded in the same way to match ToString("mm") when a
                ' stored time is selected.
                While (i < 60)
                    If i < 10 Then
                        Me.drpInTimeMin.Items.Add("0" & i)
                        Me.drpOutTimeMin.Items.Add("0" & i)
                        Me.drpBreak1InTimeMin.Items.Add("0" & i)
                        Me.drpBreak1OutTimeMin.Items.Add("0" & i)
                        Me.drpBreak2InTimeMin.Items.Add("0" & i)
                        Me.drpBreak2OutTimeMin.Items.Add("0" & i)

                    Else
                        Me.drpInTimeMin.Items.Add(i)
                        Me.drpOutTimeMin.Items.Add(i)
                        Me.drpBreak1InTimeMin.Items.Add(i)
                        Me.drpBreak1OutTimeMin.Items.Add(i)
                        Me.drpBreak2InTimeMin.Items.Add(i)
                        Me.drpBreak2OutTimeMin.Items.Add(i)

                    End If
                    i += 1
                End While

                Me.lblShiftId.Text = 0

                Try
                    ' A non-numeric Code value throws on conversion and falls back to 0.
                    ShiftId = Request.QueryString("Code")
                Catch ex As Exception
                    ShiftId = 0
                End Try

                lblShiftId.Text = 0

                ' Only row 0 of table 0 is read, so an empty result throws an index error before
                ' any control is filled.
                Dim AttMasters As New FenreNorLibrary.Masters
                Dim drAttMasters As New DataSet
                AttMasters.GetMasterSettings(drAttMasters)

                Me.txtShiftName.Text = drAttMasters.Tables(0).Rows(0).Item("ShiftName")
                Me.txtCode.Text = drAttMasters.Tables(0).Rows(0).Item("ShiftCode")
                Me.chkBxNightShift.Checked = drAttMasters.Tables(0).Rows(0).Item("IsNightShift")
                Me.chkFlexShift.Checked = drAttMasters.Tables(0).Rows(0).Item("IsFlexShift")
                ' The stored value goes to text and then to DateTime, and only its time of day is
                ' used; setting SelectedValue to text that is not an item throws, which is why the
                ' hour and minute lists must already exist.
                Dim dtShiftTime As DateTime = drAttMasters.Tables(0).Rows(0).Item("BeginTime").ToString()
                drpInTimeHr.SelectedValue = dtShiftTime.ToString("HH")
                drpInTimeMin.SelectedValue = dtShiftTime.ToString("mm")
                dtShiftTime = drAttMasters.Tables(0).Rows(0).Item("EndTime").ToString()
                drpOutTimeHr.SelectedValue = dtShiftTime.ToString("HH")
                drpOutTimeMin.SelectedValue = dtShiftTime.ToString("mm")


                Me.chkBreak1.Checked = drAttMasters.Tables(0).Rows(0).Item("IsBreak1")
                ' Each break time has its own Try, so a null or unparseable value (DBNull gives
                ' "", which does not convert to DateTime) leaves that dropdown at its first item
                ' "00" and does not stop the rest of the load.
                Try
                    dtShiftTime = drAttMasters.Tables(0).Rows(0).Item("Break1BeginTime").ToString()
                    drpBreak1InTimeHr.SelectedValue = dtShiftTime.ToString("HH")
                    drpBreak1InTimeMin.SelectedValue = dtShiftTime.ToString("mm")
                Catch ex As Exception

                End Try
                Try
                    dtShiftTime = drAttMasters.Tables(0).Rows(0).Item("Break1EndTime").ToString()
                    drpBreak1OutTimeHr.SelectedValue = dtShiftTime.ToString("HH")
                    drpBreak1OutTimeMin.SelectedValue = dtShiftTime.ToString("mm")
                Catch ex As Exception

                End Try


                Me.chkBreak2.Checked = drAttMasters.Tables(0).Rows(0).Item("IsBreak2")
                Try
                    dtShiftTime = drAttMasters.Tables(0).Rows(0).Item("Break2BeginTime").ToString()

                    drpBreak2InTimeHr.SelectedValue = dtShiftTime.ToString("HH")
                    drpBreak2InTimeMin.SelectedValue = dtShiftTime.ToString("mm")
                Catch ex As Exception

                End Try
                Try
                    dtShiftTime = drAttMasters.Tables(0).Rows(0).Item("Break2EndTime").ToString()
                    drpBreak2OutTimeHr.SelectedValue = dtShiftTime.ToString("HH")
                    drpBreak2OutTimeMin.SelectedValue = dtShiftTime.ToString("mm")
                Catch ex As Exception

                End Try


                ' CheckedChanged does not fire on the first load, so the handlers are called here
                ' to apply the loaded state. Flex runs first: if set, it clears both break
                ' checkboxes and forces 00:00–23:59, and the break handlers then disable the break
                ' dropdowns.
                chkFlexShift_CheckedChanged(sender, e)
                chkBreak1_CheckedChanged(sender, e)
                chkBreak2_CheckedChanged(sender, e)
            Else
                AttendanceRuleId = 0
                lblAttendanceRuleId.Text = 0


                Dim AttMasters As New FenreNorLibrary.Masters
                Dim drAttMasters As New DataSet
                AttMasters.GetMasterSettings(drAttMasters)

                ' Each weekly field is semicolon text: part 0 is the dropdown text and parts 1 to
                ' 5 are "True"/"False" for the five checkboxes; a non-empty value with fewer than
                ' six parts throws.
                Dim WeeklyOff1 As String = drAttMasters.Tables(0).Rows(0).Item("WeeklyOff1")
                Dim WeeklyOff2 As String = drAttMasters.Tables(0).Rows(0).Item("WeeklyOff2")
                Dim WeeklyHalfDay As String = drAttMasters.Tables(0).Rows(0).Item("WeeklyHalfDay")
                Dim AttFormula As String = drAttMasters.Tables(0).Rows(0).Item("AttendanceFormula")

                Me.txtLateGrace.Text = drAttMasters.Tables(0).Rows(0).Item("LateComingGraceTime")
                Me.txtEarlyGrace.Text = drAttMasters.Tables(0).Rows(0).Item("EarlyGoingGraceTime")
                Me.txtHalfDayTime.Text = drAttMasters.Tables(0).Rows(0).Item("HalfDayDuration")
                Me.txtFullDayTime.Text = drAttMasters.Tables(0).Rows(0).Item("FullDayDuration")

                ' An empty stored formula selects "First and Last Punch"; setting Text to a value
                ' with no matching item throws.
                If AttFormula <> "" Then
                    ddlFormula.Text = AttFormula
                Else
                    ddlFormula.Text = "First and Last Punch"
                End If

                If WeeklyOff1 <> "" Then
                    ' Example: "D;True;False;False;True;False;" splits into seven parts with an
                    ' empty last one, so part 0 gives "D", and parts 1 and 4 check the first and
                    ' fourth boxes.
                    Me.ddlWeeklyOff1.Text = WeeklyOff1.Split(";")(0)
                    Me.chkW1C1.Checked = WeeklyOff1.Split(";")(1)
                    Me.chkW1C2.Checked = WeeklyOff1.Split(";")(2)
                    Me.chkW1C3.Checked = WeeklyOff1.Split(";")(3)
                    Me.chkW1C4.Checked = WeeklyOff1.Split(";")(4)
                    Me.chkW1C5.Checked = WeeklyOff1.Split(";")(5)
                End If

                If WeeklyOff2 <> "" Then
                    Me.ddlWeeklyOff2.Text = WeeklyOff2.Split(";")(0)
                    Me.chkW2C1.Checked = WeeklyOff2.Split(";")(1)
                    Me.chkW2C2.Checked = WeeklyOff2.Split(";")(2)
                    Me.chkW2C3.Checked = WeeklyOff2.Split(";")(3)
                    Me.chkW2C4.Checked = WeeklyOff2.Split(";")(4)
                    Me.chkW2C5.Checked = WeeklyOff2.Split(";")(5)
                End If
                If WeeklyHalfDay <> "" Then
                    Me.ddlWeeklyHalfDay.Text = WeeklyHalfDay.Split(";")(0)
                    Me.chkWHD1.Checked = WeeklyHalfDay.Split(";")(1)
                    Me.chkWHD2.Checked = WeeklyHalfDay.Split(";")(2)
                    Me.chkWHD3.Checked = WeeklyHalfDay.Split(";")(3)
                    Me.chkWHD4.Checked = WeeklyHalfDay.Split(";")(4)
                    Me.chkWHD5.Checked = WeeklyHalfDay.Split(";")(5)
                End If

                Me.chkDeductBreakHrs.Checked = drAttMasters.Tables(0).Rows(0).Item("DeductBreakHrs")

                ' Called directly so that a stored "Flex Punch" locks the grace fields and the
                ' break-deduction checkbox on first display.
                ddlFormula_SelectedIndexChanged(sender, e)
            End If

        End If

    End Sub

    Protected Sub btnShiftSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShiftSave.Click


        Dim Code As String = ""
        Dim AttMasters As New FenreNorLibrary.Masters
        ' The label text converts to Integer; it is 0 whenever Page_Load has loaded the page.
        ShiftId = Me.lblShiftId.Text

        ' Dropdown strings such as "09" convert implicitly to integers. Both shift ends use
        ' today's date, so EndTime is never moved to the next day.
        Dim BeginTime As New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, drpInTimeHr.SelectedValue, drpInTimeMin.SelectedValue, 0)
        Dim EndTime As New DateTime(BeginTime.Year, BeginTime.Month, BeginTime.Day, drpOutTimeHr.SelectedValue, drpOutTimeMin.SelectedValue, 0)

        Dim Break1InTime As New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, drpBreak1InTimeHr.SelectedValue, drpBreak1InTimeMin.SelectedValue, 0)
        ' Break end times take BeginTime's date, so all six times fall on one calendar day and
        ' compare by time of day only.
        Dim Break1OutTime As New DateTime(BeginTime.Year, BeginTime.Month, BeginTime.Day, drpBreak1OutTimeHr.SelectedValue, drpBreak1OutTimeMin.SelectedValue, 0)

        Dim Break2InTime As New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, drpBreak2InTimeHr.SelectedValue, drpBreak2InTimeMin.SelectedValue, 0)
        Dim Break2OutTime As New DateTime(BeginTime.Year, BeginTime.Month, BeginTime.Day, drpBreak2OutTimeHr.SelectedValue, drpBreak2OutTimeMin.SelectedValue, 0)

        Dim DurationMinutes As Integer

        Dim ShiftTimeSpan As New TimeSpan
        ' Example: 09:00 to 18:00 gives 540 minutes, while a night shift from 22:00 to 06:00 gives
        ' -960.
        ShiftTimeSpan = EndTime - BeginTime
        DurationMinutes = ShiftTimeSpan.TotalMinutes

        ' Outside night shifts, the duration must be positive; equal in and out times give 0 and
        ' are rejected. Night shifts skip this check because their end is earlier on the same
        ' date.
        If chkBxNightShift.Checked <> True Then
            If DurationMinutes <= 0 Then
                ltlMessage.Text = "In time must be less than Out time."
                Exit Sub
            End If
        End If
        If chkBxNightShift.Checked <> True Then
            If chkBreak1.Checked = True Then
                ' The comparison is strict, so a break whose start equals its end passes.
                If Break1InTime > Break1OutTime Then
                    ltlMessage.Text = "Break1 End Time shall be greater than Start Time."
                    Exit Sub
                End If
            End If
        End If

        If chkBxNightShift.Checked <> True Then
            If chkBreak2.Checked = True Then
                If Break2InTime > Break2OutTime Then
                    ltlMessage.Text = "Break2 End Time shall be greater than Start Time."
                    Exit Sub
                End If
            End If
        End If


        ' Only for non-flex, non-night shifts, each enabled break must fall within the shift.
        ' Example: for a 09:00–18:00 shift, a break starting 08:30 is rejected, and one ending
        ' 18:00 passes because the check is strict.
        If chkFlexShift.Checked <> True Then
            If chkBxNightShift.Checked <> True Then
                If chkBreak1.Checked Then
                    If BeginTime > Break1InTime Then
                        ltlMessage.Text = "Break1 start Time shall be greater than shift Start Time."
                        Exit Sub
                    End If
                    If EndTime < Break1OutTime Then
                        ltlMessage.Text = "Break1 end Time shall be lesser than shift end Time."
                        Exit Sub
                    End If
                End If
                If chkBreak2.Checked Then
                    If BeginTime > Break2InTime Then
                        ltlMessage.Text = "Break2 start Time shall be greater than shift Start Time."
                        Exit Sub
                    End If
                    If EndTime < Break2OutTime Then
                        ltlMessage.Text = "Break2 end Time shall be lesser than shift end Time."
                        Exit Sub
                    End If
                End If
            End If
        End If
        Dim i, j, k, m, n As Integer
        ' Name and code are checked after the time rules, so a time error is reported first.
        If Me.txtShiftName.Text = "" Then
            ltlMessage.Text = "Shift Name cannot be blank."
            Exit Sub
        End If

        If Me.txtCode.Text = "" Then
            ltlMessage.Text = "Shift Code cannot be blank"
            Exit Sub
        End If

        ' Checkbox states become 0/1 integers for the update call; m is never set here and keeps
        ' its default of 0 unless the call changes it.
        i = 0
        j = 0
        k = 0
        If Me.chkBreak1.Checked = True Then
            i = 1
        End If
        If Me.chkBreak2.Checked = True Then
            j = 1
        End If
        If Me.chkBxNightShift.Checked = True Then
            n = 1
        Else
            n = 0
        End If
        If Me.chkFlexShift.Checked = True Then
            k = 1
        End If

        ' Apostrophes are removed and "#" becomes "@123456" in name and code before sending. Break
        ' times are sent even when their break is unchecked, and after the flex handler has run
        ' they read 00:00.
        AttMasters.UpdateShiftMasterSettings(Me.txtShiftName.Text.Replace("'", "").Replace("#", "@123456"), Me.txtCode.Text.Replace("'", "").Replace("#", "@123456"), n, BeginTime, EndTime, k, i, Break1InTime, Break1OutTime, j, Break2InTime, Break2OutTime, m)

        ' Only m = 1 is reported as an error; any other value is reported as a success.
        If m = 1 Then
            ltlMessage.Text = "Error while updating Shift details."
        Else
            ltlMessage.Text = "Shift details saved successfully."
        End If

    End Sub

    ''' <summary>
    ''' A checked flex box clears and locks the night-shift and break options and fixes the shift to
    ''' 00:00–23:59; these values pass the non-night duration check.
    ''' </summary>
    Protected Sub chkFlexShift_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFlexShift.CheckedChanged

        If chkFlexShift.Checked = True Then
            Me.chkBxNightShift.Checked = False
            Me.chkBxNightShift.Enabled = False


            Me.chkBreak1.Checked = False
            Me.chkBreak1.Enabled = False
            Me.chkBreak2.Checked = False
            Me.chkBreak2.Enabled = False

            Me.drpBreak1InTimeHr.Enabled = False
            Me.drpBreak1OutTimeHr.Enabled = False
            Me.drpBreak2InTimeHr.Enabled = False
            Me.drpBreak2OutTimeHr.Enabled = False

            Me.drpBreak1InTimeMin.Enabled = False
            Me.drpBreak1OutTimeMin.Enabled = False
            Me.drpBreak2InTimeMin.Enabled = False
            Me.drpBreak2OutTimeMin.Enabled = False

            ' These SelectedValue assignments need the padded items built in Page_Load; on the
            ' first request they run only after those lists are filled.
            Me.drpInTimeHr.SelectedValue = "00"
            Me.drpInTimeMin.SelectedValue = "00"
            Me.drpOutTimeHr.SelectedValue = "23"
            Me.drpOutTimeMin.SelectedValue = "59"

            Me.drpBreak1InTimeHr.SelectedValue = "00"
            Me.drpBreak1OutTimeHr.SelectedValue = "00"
            Me.drpBreak2InTimeHr.SelectedValue = "00"
            Me.drpBreak2OutTimeHr.SelectedValue = "00"

            Me.drpBreak1InTimeMin.SelectedValue = "00"
            Me.drpBreak1OutTimeMin.SelectedValue = "00"
            Me.drpBreak2InTimeMin.SelectedValue = "00"
            Me.drpBreak2OutTimeMin.SelectedValue = "00"

            Me.drpInTimeHr.Enabled = False
            Me.drpInTimeMin.Enabled = False
            Me.drpOutTimeHr.Enabled = False
            Me.drpOutTimeMin.Enabled = False

        Else
            ' The unchecked branch enables every break dropdown whatever the state of chkBreak1
            ' and chkBreak2; Page_Load runs the break handlers after this one to set them from the
            ' checkboxes.
            Me.chkBxNightShift.Enabled = True

            Me.chkBreak1.Enabled = True
            Me.chkBreak2.Enabled = True

            Me.drpBreak1InTimeHr.Enabled = True
            Me.drpBreak1OutTimeHr.Enabled = True
            Me.drpBreak2InTimeHr.Enabled = True
            Me.drpBreak2OutTimeHr.Enabled = True

            Me.drpBreak1InTimeMin.Enabled = True
            Me.drpBreak1OutTimeMin.Enabled = True
            Me.drpBreak2InTimeMin.Enabled = True
            Me.drpBreak2OutTimeMin.Enabled = True

            Me.drpInTimeHr.Enabled = True
            Me.drpInTimeMin.Enabled = True
            Me.drpOutTimeHr.Enabled = True
            Me.drpOutTimeMin.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Enables or disables only the four Break1 dropdowns; their selected values are kept, so they
    ''' are still sent on save.
    ''' </summary>
    Protected Sub chkBreak1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBreak1.CheckedChanged

        If Me.chkBreak1.Checked = True Then
            Me.drpBreak1InTimeHr.Enabled = True
            Me.drpBreak1OutTimeHr.Enabled = True
            Me.drpBreak1InTimeMin.Enabled = True
            Me.drpBreak1OutTimeMin.Enabled = True


        Else
            Me.drpBreak1InTimeHr.Enabled = False
            Me.drpBreak1OutTimeHr.Enabled = False
            Me.drpBreak1InTimeMin.Enabled = False
            Me.drpBreak1OutTimeMin.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Does the same for the four Break2 dropdowns as chkBreak1_CheckedChanged does for Break1.
    ''' </summary>
    Protected Sub chkBreak2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBreak2.CheckedChanged

        If Me.chkBreak2.Checked = True Then
            Me.drpBreak2InTimeHr.Enabled = True
            Me.drpBreak2OutTimeHr.Enabled = True
            Me.drpBreak2InTimeMin.Enabled = True
            Me.drpBreak2OutTimeMin.Enabled = True

        Else
            Me.drpBreak2InTimeHr.Enabled = False
            Me.drpBreak2OutTimeHr.Enabled = False
            Me.drpBreak2InTimeMin.Enabled = False
            Me.drpBreak2OutTimeMin.Enabled = False
        End If
    End Sub

    Protected Sub btnAttRulesSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAttRulesSave.Click


        Dim Code As String = ""
        Dim AttMasters As New FenreNorLibrary.Masters
        ' The label text converts to Integer; Page_Load sets it to 0.
        AttendanceRuleId = Me.lblAttendanceRuleId.Text

        Dim LateGrace As Integer = 0
        Dim EarlyGrace As Integer = 0
        Dim HalfDayTime As Integer = 0
        Dim FullDayTime As Integer = 0

        ' Each field is trimmed and must parse as an Integer; the first failure stops the save.
        ' Messages go to ltlMessage0, apart from ltlMessage on the shift panel.
        If Integer.TryParse(txtLateGrace.Text.Trim(), LateGrace) = False Then
            ltlMessage0.Text = "Late coming Grace Time must be a number."
            Exit Sub
        End If
        If Integer.TryParse(txtEarlyGrace.Text.Trim(), EarlyGrace) = False Then
            ltlMessage0.Text = "Early Going Grace Time must be a number."
            Exit Sub
        End If
        If Integer.TryParse(txtHalfDayTime.Text.Trim(), HalfDayTime) = False Then
            ltlMessage0.Text = "Half day Time must be a number."
            Exit Sub
        End If

        If Integer.TryParse(txtFullDayTime.Text.Trim(), FullDayTime) = False Then
            ltlMessage0.Text = "Absent Time must be a number."
            Exit Sub
        End If
        ' The save is rejected only when FullDayTime is strictly greater than HalfDayTime; equal
        ' values pass.
        If FullDayTime > HalfDayTime Then
            ltlMessage0.Text = "Fullday absent duration shall be greater than Half day absent duration."
            Exit Sub
        End If

        ' Builds the semicolon text that Page_Load splits: dropdown text, then five Boolean values
        ' that concatenate as "True"/"False", with a trailing ";".
        Dim Off1 As String = Me.ddlWeeklyOff1.Text & ";" & Me.chkW1C1.Checked & ";" & Me.chkW1C2.Checked & ";" & Me.chkW1C3.Checked & ";" & Me.chkW1C4.Checked & ";" & Me.chkW1C5.Checked & ";"
        Dim Off2 As String = Me.ddlWeeklyOff2.Text & ";" & Me.chkW2C1.Checked & ";" & Me.chkW2C2.Checked & ";" & Me.chkW2C3.Checked & ";" & Me.chkW2C4.Checked & ";" & Me.chkW2C5.Checked & ";"
        Dim HD As String = Me.ddlWeeklyHalfDay.Text & ";" & Me.chkWHD1.Checked & ";" & Me.chkWHD2.Checked & ";" & Me.chkWHD3.Checked & ";" & Me.chkWHD4.Checked & ";" & Me.chkWHD5.Checked & ";"

        Dim BH As Integer = 0
        If Me.chkDeductBreakHrs.Checked = True Then
            BH = 1
        End If


        Dim m As Integer
        ' FullDayTime is passed before HalfDayTime in this call, the reverse of the order the text
        ' boxes are parsed in.
        AttMasters.UpdateAttRuleMasterSettings(LateGrace, EarlyGrace, Me.ddlFormula.Text, Off1, Off2, HD, FullDayTime, HalfDayTime, BH, m)

        ' As in the shift save, only m = 1 is shown as an error.
        If m = 1 Then
            ltlMessage0.Text = "Error while updating Attendance Rule details."
        Else
            ltlMessage0.Text = "Attendance Rule details saved successfully."
        End If


    End Sub


    ''' <summary>
    ''' Every field is enabled first, so switching away from "Flex Punch" unlocks them again. The
    ''' 3600 values and the unchecked deduction box stay until the user changes them.
    ''' </summary>
    Protected Sub ddlFormula_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlFormula.SelectedIndexChanged
        Me.txtLateGrace.Enabled = True
        Me.txtEarlyGrace.Enabled = True
        Me.chkDeductBreakHrs.Enabled = True


        If Me.ddlFormula.Text = "Flex Punch" Then
            txtLateGrace.Enabled = False
            txtEarlyGrace.Enabled = False
            chkDeductBreakHrs.Enabled = False
            chkDeductBreakHrs.Checked = False
            ' The integers are assigned as text "3600", which parse back cleanly in
            ' btnAttRulesSave_Click.
            txtLateGrace.Text = 3600
            txtEarlyGrace.Text = 3600
        End If
    End Sub

End Class
