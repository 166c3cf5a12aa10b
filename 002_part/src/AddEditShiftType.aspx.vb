' Adds, edits or deletes one shift type. On the first request the page fills the hour and minute
' dropdowns for the shift and its two breaks, then reads Code and Command from the query string to
' choose Add, Save or Delete mode. In Save or Delete mode it loads the stored shift into the
' controls. The shift id travels between requests in lblShiftId, and the OK button's text decides
' the action. btnOK_Click rebuilds times from the dropdowns, checks their order, then calls
' AddEditShift or DeleteShift on Masters. The checkbox handlers enable or disable the time
' dropdowns, and Page_Load calls them directly so the control state matches the loaded data.
Imports System.Data
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Partial Class AddEdit_AddEditShiftType
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Page fields start fresh on every request, so btnOK_Click reads the id back from
    ''' lblShiftId.Text instead of relying on the value Page_Load set.
    ''' </summary>
    Public ShiftId As Integer
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Response.Redirect("../ShiftTypes.aspx")
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Lists and loaded values are set up only on the first request; postbacks keep the
        ' controls as the user left them.
        If (Not IsPostBack) Then
            Dim i As Integer
            ' Hours below 10 get a leading zero, so 7 becomes "07". This matches the "HH" strings
            ' used to select loaded times and the "00" and "23" literals in
            ' chkFlexShift_CheckedChanged.
            For i = 0 To 23
                If (i < 10) Then
                    Me.drpInTimeHr.Items.Add("0" & i)
                    Me.drpOutTimeHr.Items.Add("0" & i)
                    Me.drpBreak1InTimeHr.Items.Add("0" & i)
                    Me.drpBreak1OutTimeHr.Items.Add("0" & i)
                    Me.drpBreak2InTimeHr.Items.Add("0" & i)
                    Me.drpBreak2OutTimeHr.Items.Add("0" & i)
                Else
                    Me.drpInTimeHr.Items.Add(CStr(i))
                    Me.drpOutTimeHr.Items.Add(CStr(i))
                    Me.drpBreak1InTimeHr.Items.Add(CStr(i))
                    Me.drpBreak1OutTimeHr.Items.Add(CStr(i))
                    Me.drpBreak2InTimeHr.Items.Add(CStr(i))
                    Me.drpBreak2OutTimeHr.Items.Add(CStr(i))
                End If
            Next
            ' Minutes use the same two-digit padding so they match the "mm" format and the "59"
            ' literal.
            For i = 0 To 59
                If (i < 10) Then
                    Me.drpInTimeMin.Items.Add("0" & i)
                    Me.drpOutTimeMin.Items.Add("0" & i)
                    Me.drpBreak1InTimeMin.Items.Add("0" & i)
                    Me.drpBreak1OutTimeMin.Items.Add("0" & i)
                    Me.drpBreak2InTimeMin.Items.Add("0" & i)
                    Me.drpBreak2OutTimeMin.Items.Add("0" & i)
                Else
                    Me.drpInTimeMin.Items.Add(CStr(i))
                    Me.drpOutTimeMin.Items.Add(CStr(i))
                    Me.drpBreak1InTimeMin.Items.Add(CStr(i))
                    Me.drpBreak1OutTimeMin.Items.Add(CStr(i))
                    Me.drpBreak2InTimeMin.Items.Add(CStr(i))
                    Me.drpBreak2OutTimeMin.Items.Add(CStr(i))
                End If

            Next
            ' The page defaults to Add mode with id 0; only a nonzero Code switches to Save or
            ' Delete.
            Me.btnOK.Text = "Add"
            Me.lblShiftId.Text = CStr(0)
            If (Request.QueryString("Code") IsNot Nothing) Then
                Try
                    ' A Code that CInt cannot convert, such as "abc", becomes 0 and leaves the
                    ' page in Add mode.
                    ShiftId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    ShiftId = 0
                End Try
                Me.lblShiftId.Text = CStr(ShiftId)
                If (ShiftId <> 0) Then
                    ' Any Command value, whatever its content, selects delete mode; btnOK_Click
                    ' later acts on the button text set here.
                    If (Request.QueryString("Command") Is Nothing) Then
                        Me.btnOK.Text = "Save"
                    Else
                        Me.btnOK.Text = "Delete"
                        Me.ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    Dim masters As New FenreNorLibrary.Masters()
                    Dim ds As DataSet = New DataSet()
                    ' The first row of the first table is read without a row check, so the id must
                    ' match a stored shift.
                    masters.GetShiftDetails(ShiftId, ds)
                    Me.txtShiftName.Text = CStr(ds.Tables(0).Rows(0)("Shift"))
                    Me.txtCode.Text = CStr(ds.Tables(0).Rows(0)("ShiftCode"))
                    ' Flags are stored as integers, and any nonzero value counts as checked.
                    Me.chkBxNightShift.Checked = CInt(ds.Tables(0).Rows(0)("IsNightShift")) <> 0

                    Me.chkFlexShift.Checked = CInt(ds.Tables(0).Rows(0)("IsFlexShift")) <> 0
                    ' Only the hour and minute of the stored value reach the dropdowns; its date
                    ' part is dropped.
                    Dim dt As DateTime = CDate(ds.Tables(0).Rows(0)("BeginTime").ToString())
                    Me.drpInTimeHr.SelectedValue = dt.ToString("HH")
                    Me.drpInTimeMin.SelectedValue = dt.ToString("mm")


                    dt = CDate(ds.Tables(0).Rows(0)("EndTime").ToString())
                    Me.drpOutTimeHr.SelectedValue = dt.ToString("HH")
                    Me.drpOutTimeMin.SelectedValue = dt.ToString("mm")

                    Me.chkBreak1.Checked = CInt(ds.Tables(0).Rows(0)("IsBreak1")) <> 0
                    ' Each break time is loaded in its own Try, so a missing or unconvertible
                    ' value leaves that dropdown at its first item, "00", and loading goes on.
                    Try
                        Dim dtNew As DateTime = CDate(ds.Tables(0).Rows(0)("Break1BeginTime").ToString())
                        Me.drpBreak1InTimeHr.SelectedValue = dtNew.ToString("HH")
                        Me.drpBreak1InTimeMin.SelectedValue = dtNew.ToString("mm")
                    Catch ex As Exception

                    End Try

                    Try
                        Dim dtNew As DateTime = CDate(ds.Tables(0).Rows(0)("Break1EndTime").ToString())
                        Me.drpBreak1OutTimeHr.SelectedValue = dtNew.ToString("HH")
                        Me.drpBreak1OutTimeMin.SelectedValue = dtNew.ToString("mm")
                    Catch ex As Exception

                    End Try
                    Me.chkBreak2.Checked = CInt(ds.Tables(0).Rows(0)("IsBreak2")) <> 0
                    Try
                        Dim dtNew As DateTime = CDate(ds.Tables(0).Rows(0)("Break2BeginTime").ToString())
                        Me.drpBreak2InTimeHr.SelectedValue = dtNew.ToString("HH")
                        Me.drpBreak2InTimeMin.SelectedValue = dtNew.ToString("mm")
                    Catch ex As Exception

                    End Try
                    Try
                        Dim dtNew As DateTime = CDate(ds.Tables(0).Rows(0)("Break2EndTime").ToString())
                        Me.drpBreak2OutTimeHr.SelectedValue = dtNew.ToString("HH")
                        Me.drpBreak2OutTimeMin.SelectedValue = dtNew.ToString("mm")
                    Catch ex As Exception

                    End Try
                    ' This call runs after the stored times are loaded, so a flex shift overwrites
                    ' them with 00:00 to 23:59 and zeroes the breaks. A non-flex shift re-enables
                    ' every dropdown, including both break groups.
                    chkFlexShift_CheckedChanged(sender, e)

                End If

            End If
            chkBreak1_CheckedChanged(sender, e)
            chkBreak2_CheckedChanged(sender, e)
        End If
    End Sub

    Protected Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim masters As New FenreNorLibrary.Masters()

        ShiftId = CInt(lblShiftId.Text)
        ' All times are built on today's date, so comparisons use the time of day only. For
        ' example, 22:00 to 06:00 gives an EndTime earlier than BeginTime.
        Dim BeginTime As DateTime = New DateTime(DateTime.Now().Year, DateTime.Now().Month, DateTime.Now().Day, CInt(drpInTimeHr.SelectedValue), CInt(drpInTimeMin.SelectedValue), 0)
        Dim EndTime As DateTime = New DateTime(BeginTime.Year, BeginTime.Month, BeginTime.Day, CInt(drpOutTimeHr.SelectedValue), CInt(drpOutTimeMin.SelectedValue), 0)

        Dim Break1BeginTime As DateTime = New DateTime(DateTime.Now().Year, DateTime.Now().Month, DateTime.Now().Day, CInt(drpBreak1InTimeHr.SelectedValue), CInt(drpBreak1InTimeMin.SelectedValue), 0)
        Dim Break1EndTime As DateTime = New DateTime(BeginTime.Year, BeginTime.Month, BeginTime.Day, CInt(drpBreak1OutTimeHr.SelectedValue), CInt(drpBreak1OutTimeMin.SelectedValue), 0)

        Dim Break2BeginTime As DateTime = New DateTime(DateTime.Now().Year, DateTime.Now().Month, DateTime.Now().Day, CInt(drpBreak2InTimeHr.SelectedValue), CInt(drpBreak2InTimeMin.SelectedValue), 0)
        Dim Break2EndTime As DateTime = New DateTime(BeginTime.Year, BeginTime.Month, BeginTime.Day, CInt(drpBreak2OutTimeHr.SelectedValue), CInt(drpBreak2OutTimeMin.SelectedValue), 0)

        ' For example, 09:00 to 17:30 gives 510 minutes, while 22:00 to 06:00 gives -960.
        Dim dtTimeDifference As TimeSpan = EndTime - BeginTime
        Dim totalDifferenceInMins As Integer = CInt(dtTimeDifference.TotalMinutes)

        ' Night shifts skip this check because their out time falls before their in time on the
        ' same date. For a day shift, equal in and out times give 0 and are rejected.
        If (chkBxNightShift.Checked = False) Then
            If (totalDifferenceInMins <= 0) Then
                Me.ltlMessage.Text = "In time must be less than Out time."
                Return
            End If
        End If
        If (chkBxNightShift.Checked = False) Then
            If (chkBreak1.Checked = True) Then
                ' The test is strict, so a break whose start equals its end passes.
                If (Break1BeginTime > Break1EndTime) Then
                    Me.ltlMessage.Text = "Break1 End Time shall be greater than Start Time."
                    Return
                End If

            End If
        End If

        If (chkBxNightShift.Checked = False) Then
            If (chkBreak2.Checked = True) Then
                If (Break2BeginTime > Break2EndTime) Then
                    Me.ltlMessage.Text = "Break2 End Time shall be greater than Start Time."
                    Return
                End If

            End If
        End If

        ' These containment checks apply only to fixed day shifts. Each checked break must start
        ' at or after the shift start and end at or before the shift end, and touching a boundary
        ' is allowed. With a 09:00 to 17:00 shift, a break from 08:30 to 09:15 fails the first
        ' test.
        If (chkFlexShift.Checked = False) Then
            If (chkBxNightShift.Checked = False) Then
                If (chkBreak1.Checked = True) Then
                    If (BeginTime > Break1BeginTime) Then
                        Me.ltlMessage.Text = "Break1 start Time shall be greater than shift Start Time."
                        Return
                    End If
                    If (EndTime < Break1EndTime) Then
                        Me.ltlMessage.Text = "Break1 end Time shall be lesser than shift end Time."
                        Return
                    End If
                End If

                If (chkBreak2.Checked = True) Then
                    If (BeginTime > Break2BeginTime) Then
                        Me.ltlMessage.Text = "Break2 start Time shall be greater than shift Start Time."
                        Return
                    End If
                    If (EndTime < Break2EndTime) Then
                        Me.ltlMessage.Text = "Break2 end Time shall be lesser than shift end Time."
                        Return
                    End If
                End If
            End If

        End If
        ' Checkbox states become 0 or 1 integers for AddEditShift.
        Dim brk1 As Integer = 0
        Dim brk2 As Integer = 0
        Dim isFlex As Integer = 0
        If (chkBreak1.Checked = True) Then
            brk1 = 1
        End If
        If (chkBreak2.Checked = True) Then
            brk2 = 1
        End If

        Dim NightShift As Integer
        If (chkBxNightShift.Checked = True) Then
            NightShift = 1
        Else
            NightShift = 0
        End If

        If chkFlexShift.Checked = True Then
            isFlex = 1
        End If
        Dim result As Integer
        ' With a nonzero id, the text Page_Load gave the button chooses between saving and
        ' deleting; lowercasing lets "Save" match.
        If (ShiftId <> 0) Then
            If (btnOK.Text.ToLower() = "save") Then
                ' Only an exactly empty string is rejected here.
                If (txtShiftName.Text = "") Then
                    Me.ltlMessage.Text = "Shift Name cannot be blank."
                    Return
                End If
                If (txtCode.Text = "") Then
                    Me.ltlMessage.Text = "Shift Code cannot be blank"
                    Return
                End If
                ' Apostrophes are removed from the name and code, and each "#" is replaced by a
                ' fixed string before the call. Break times are passed even when their break is
                ' unchecked. The call fills result, and a value of 1 is reported as a duplicate.
                masters.AddEditShift(Me.txtShiftName.Text.Replace("'", "").Replace("#", "@123456"), Me.txtCode.Text.Replace("'", "").Replace("#", "@123456"), NightShift, BeginTime, EndTime, ShiftId, isFlex, brk1, Break1BeginTime, Break1EndTime, brk2, Break2BeginTime, Break2EndTime, result)
                If (result = 1) Then
                    Me.ltlMessage.Text = "Duplicate Shift."
                    Return
                Else
                    Me.ltlMessage.Text = "Shift details saved successfully."
                    ' After success, the button stays disabled for the rest of this page's life,
                    ' and the user leaves through btnBack.
                    Me.btnOK.Enabled = False
                End If
            Else
                ' DeleteShift fills result; a value of 1 means records still use this shift, and
                ' the button stays enabled.
                masters.DeleteShift(ShiftId, result)
                If (result = 1) Then
                    Me.ltlMessage.Text = "Records with this Shift exist. Unable to delete."
                Else
                    Me.ltlMessage.Text = "Shift deleted successfully."
                    Me.btnOK.Enabled = False
                End If
            End If
        Else
            If (txtShiftName.Text = "") Then
                Me.ltlMessage.Text = "Shift Name cannot be blank."
                Return
            End If
            If (txtCode.Text = "") Then
                Me.ltlMessage.Text = "Shift Code cannot be blank"
                Return
            End If
            ' For a new shift, ShiftId is 0 when it is passed to AddEditShift, and result starts
            ' at 0 before the call fills it.
            result = 0
            masters.AddEditShift(Me.txtShiftName.Text.Replace("'", "").Replace("#", "@123456"), Me.txtCode.Text.Replace("'", "").Replace("#", "@123456"), NightShift, BeginTime, EndTime, ShiftId, isFlex, brk1, Break1BeginTime, Break1EndTime, brk2, Break2BeginTime, Break2EndTime, result)

            If (result = 1) Then
                Me.ltlMessage.Text = "Error: Duplicate Shift."
                Return
            Else
                Me.ltlMessage.Text = "Shift details added successfully."
                Me.btnOK.Enabled = False
            End If
        End If

    End Sub

    Protected Sub chkBxNightShift_CheckedChanged(sender As Object, e As EventArgs) Handles chkBxNightShift.CheckedChanged
    End Sub

    ''' <summary>
    ''' A flex shift is forced to a whole-day window from 00:00 to 23:59. It has night shift and
    ''' both breaks cleared and locked, and all break dropdowns reset to "00". Unchecking re-enables
    ''' every control, including the break dropdowns whatever their checkboxes say, and does not
    ''' restore earlier times.
    ''' </summary>
    Protected Sub chkFlexShift_CheckedChanged(sender As Object, e As EventArgs) Handles chkFlexShift.CheckedChanged
        If (chkFlexShift.Checked = True) Then
            chkBxNightShift.Checked = False
            chkBxNightShift.Enabled = False
            chkBreak1.Checked = False
            chkBreak1.Enabled = False
            chkBreak2.Checked = False
            chkBreak2.Enabled = False
            drpBreak1InTimeHr.Enabled = False
            drpBreak1OutTimeHr.Enabled = False
            drpBreak2InTimeHr.Enabled = False
            drpBreak2OutTimeHr.Enabled = False
            drpBreak1InTimeMin.Enabled = False
            drpBreak1OutTimeMin.Enabled = False
            drpBreak2InTimeMin.Enabled = False
            drpBreak2OutTimeMin.Enabled = False

            drpInTimeHr.SelectedValue = "00"
            drpInTimeMin.SelectedValue = "00"
            drpOutTimeHr.SelectedValue = "23"
            drpOutTimeMin.SelectedValue = "59"
            drpInTimeHr.Enabled = False
            drpInTimeMin.Enabled = False
            drpOutTimeHr.Enabled = False
            drpOutTimeMin.Enabled = False

            drpBreak1InTimeHr.SelectedValue = "00"
            drpBreak1OutTimeHr.SelectedValue = "00"
            drpBreak2InTimeHr.SelectedValue = "00"
            drpBreak2OutTimeHr.SelectedValue = "00"
            drpBreak1InTimeMin.SelectedValue = "00"
            drpBreak1OutTimeMin.SelectedValue = "00"
            drpBreak2InTimeMin.SelectedValue = "00"
            drpBreak2OutTimeMin.SelectedValue = "00"

        Else
            chkBxNightShift.Enabled = True
            chkBreak1.Enabled = True
            chkBreak2.Enabled = True
            drpBreak1InTimeHr.Enabled = True
            drpBreak1OutTimeHr.Enabled = True
            drpBreak2InTimeHr.Enabled = True
            drpBreak2OutTimeHr.Enabled = True
            drpBreak1InTimeMin.Enabled = True
            drpBreak1OutTimeMin.Enabled = True
            drpBreak2InTimeMin.Enabled = True
            drpBreak2OutTimeMin.Enabled = True

            drpInTimeHr.Enabled = True
            drpInTimeMin.Enabled = True
            drpOutTimeHr.Enabled = True
            drpOutTimeMin.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' The four Break1 dropdowns follow the checkbox state, so an unchecked break cannot be edited.
    ''' </summary>
    Protected Sub chkBreak1_CheckedChanged(sender As Object, e As EventArgs) Handles chkBreak1.CheckedChanged
        If (chkBreak1.Checked = True) Then
            drpBreak1InTimeHr.Enabled = True
            drpBreak1OutTimeHr.Enabled = True
            drpBreak1InTimeMin.Enabled = True
            drpBreak1OutTimeMin.Enabled = True
        Else
            drpBreak1InTimeHr.Enabled = False
            drpBreak1OutTimeHr.Enabled = False
            drpBreak1InTimeMin.Enabled = False
            drpBreak1OutTimeMin.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The four Break2 dropdowns follow the checkbox in the same way as Break1.
    ''' </summary>
    Protected Sub chkBreak2_CheckedChanged(sender As Object, e As EventArgs) Handles chkBreak2.CheckedChanged
        If (chkBreak2.Checked = True) Then
            drpBreak2InTimeHr.Enabled = True
            drpBreak2OutTimeHr.Enabled = True
            drpBreak2InTimeMin.Enabled = True
            drpBreak2OutTimeMin.Enabled = True
        Else
            drpBreak2InTimeHr.Enabled = False
            drpBreak2OutTimeHr.Enabled = False
            drpBreak2InTimeMin.Enabled = False
            drpBreak2OutTimeMin.Enabled = False
        End If
    End Sub
End Class
