' Lets a user add, edit or delete one attendance rule through FenreNorLibrary.Masters. On first
' load the query string picks the mode: no Code means add, a nonzero Code loads that rule into the
' form with the OK button captioned Save, or Delete when a Command key is also present. The rule
' id is kept across postbacks in lblAttendanceRuleId, and btnOK_Click reads it back and uses the
' button caption to choose save or delete. Weekly-off and weekly half-day settings are stored as
' semicolon-joined strings: a dropdown value followed by five checkbox flags.
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class AddEdit_AddEditAttendanceRule
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Set fresh on each request, so btnOK_Click restores it from lblAttendanceRuleId rather than
    ''' relying on the value from Page_Load.
    ''' </summary>
    Public AttendanceRuleId As Integer

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("../AttendanceRules.aspx")
    End Sub


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            btnOK.Text = "Add"
            lblAttendanceRuleId.Text = 0
            If Not Request.QueryString("Code") Is Nothing Then
                'Means Edit or Delete
                Try
                    ' A non-numeric Code makes CInt throw, so it becomes 0 and the rule is not
                    ' loaded.
                    AttendanceRuleId = CInt(Request.QueryString("Code"))
                Catch ex As System.Exception
                    AttendanceRuleId = 0
                End Try
                lblAttendanceRuleId.Text = AttendanceRuleId
                If AttendanceRuleId <> 0 Then
                    ' Any value of Command, not a specific one, switches the page to delete mode.
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If
                    Dim objMasters As New FenreNorLibrary.Masters
                    Dim dsAttendanceRules As New DataSet
                    objMasters.GetAttendanceRules(AttendanceRuleId, dsAttendanceRules)
                    Dim WOD1, WOD2, WHD, FORMULA As String
                    ' Only the first row of the first table filled by GetAttendanceRules is read.
                    WOD1 = dsAttendanceRules.Tables(0).Rows(0).Item("WeeklyOff1")
                    WOD2 = dsAttendanceRules.Tables(0).Rows(0).Item("WeeklyOff2")
                    WHD = dsAttendanceRules.Tables(0).Rows(0).Item("WeeklyHalfDay")
                    FORMULA = dsAttendanceRules.Tables(0).Rows(0).Item("AttendanceFormula")
                    txtAttendanceRule.Text = dsAttendanceRules.Tables(0).Rows(0).Item("AttendanceRule")
                    txtLateGrace.Text = dsAttendanceRules.Tables(0).Rows(0).Item("LateComingGraceTime")
                    txtEarlyGrace.Text = dsAttendanceRules.Tables(0).Rows(0).Item("EarlyGoingGraceTime")
                    txtHalfDayTime.Text = dsAttendanceRules.Tables(0).Rows(0).Item("HalfDayDuration")
                    txtFullDayTime.Text = dsAttendanceRules.Tables(0).Rows(0).Item("FullDayDuration")
                    ' An empty stored formula falls back to the same default used in add mode.
                    If FORMULA <> "" Then
                        ddlFormula.Text = FORMULA
                    Else
                        ddlFormula.Text = "First and Last Punch"
                    End If

                    ' A stored value such as "X;True;False;True;False;False;" splits into the
                    ' dropdown value "X" at index 0 and flags at 1 to 5, converted from
                    ' "True"/"False" text, so chkW1C1 and chkW1C3 end up checked; the empty
                    ' element after the trailing semicolon is ignored.
                    If WOD1 <> "" Then
                        ddlWeeklyOff1.Text = WOD1.Split(";")(0)
                        chkW1C1.Checked = WOD1.Split(";")(1)
                        chkW1C2.Checked = WOD1.Split(";")(2)
                        chkW1C3.Checked = WOD1.Split(";")(3)
                        chkW1C4.Checked = WOD1.Split(";")(4)
                        chkW1C5.Checked = WOD1.Split(";")(5)
                    End If
                    If WOD2 <> "" Then
                        ddlWeeklyOff2.Text = WOD2.Split(";")(0)
                        chkW2C1.Checked = WOD2.Split(";")(1)
                        chkW2C2.Checked = WOD2.Split(";")(2)
                        chkW2C3.Checked = WOD2.Split(";")(3)
                        chkW2C4.Checked = WOD2.Split(";")(4)
                        chkW2C5.Checked = WOD2.Split(";")(5)
                    End If
                    If WHD <> "" Then
                        ddlWeeklyHalfDay.Text = WHD.Split(";")(0)
                        chkWHD1.Checked = WHD.Split(";")(1)
                        chkWHD2.Checked = WHD.Split(";")(2)
                        chkWHD3.Checked = WHD.Split(";")(3)
                        chkWHD4.Checked = WHD.Split(";")(4)
                        chkWHD5.Checked = WHD.Split(";")(5)
                    End If
                    chkDeductBreakHrs.Checked = dsAttendanceRules.Tables(0).Rows(0).Item("DeductBreakHrs")
                    ' Runs after all stored values are loaded, so for Flex Punch it overwrites the
                    ' loaded grace times with 3600 and clears the break-deduction box.
                    ddlFormula_SelectedIndexChanged(sender, e)
                End If
            Else
                ddlFormula.Text = "First and Last Punch"
            End If
        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objMasters As New FenreNorLibrary.Masters
        ' 0 here means the page is in add mode.
        AttendanceRuleId = CInt(lblAttendanceRuleId.Text)

        If txtAttendanceRule.Text.Trim = "" Then
            ltlMessage.Text = "Attendance Rule Name cannot be Blank."
            Exit Sub
        End If
        Dim LComing, EGoing, HfDuration, AbDuration As Integer
        LComing = 0
        EGoing = 0
        HfDuration = 0
        AbDuration = 0
        ' Each check stops at the first failure with its own message; TryParse rejects blank and
        ' decimal text, so "" and "10.5" both fail.
        If Not Integer.TryParse(txtLateGrace.Text.Trim, LComing) Then
            ltlMessage.Text = "Late coming Grace Time must be a number."
            Exit Sub
        End If
        If Not Integer.TryParse(txtEarlyGrace.Text.Trim, EGoing) Then
            ltlMessage.Text = "Early Going Grace Time must be a number."
            Exit Sub
        End If
        If Not Integer.TryParse(txtHalfDayTime.Text.Trim, HfDuration) Then
            ltlMessage.Text = "Half day Time must be a number."
            Exit Sub
        End If
        If Not Integer.TryParse(txtFullDayTime.Text.Trim, AbDuration) Then
            ltlMessage.Text = "Absent Time must be a number."
            Exit Sub
        End If
        ' Rejects only when the full-day value is larger, e.g. half-day 240 and full-day 300 stops
        ' here; equal values pass.
        If AbDuration > HfDuration Then
            ltlMessage.Text = "Fullday absent duration shall be greater than Half day absent duration."
            Exit Sub
        End If
        Dim WOD1, WOD2, WHD As String
        ' Builds the format that Page_Load splits: concatenating a Boolean gives "True" or
        ' "False", and each string ends with a semicolon.
        WOD1 = ddlWeeklyOff1.Text & ";" & chkW1C1.Checked & ";" & chkW1C2.Checked & ";" & chkW1C3.Checked & ";" & chkW1C4.Checked & ";" & chkW1C5.Checked & ";"
        WOD2 = ddlWeeklyOff2.Text & ";" & chkW2C1.Checked & ";" & chkW2C2.Checked & ";" & chkW2C3.Checked & ";" & chkW2C4.Checked & ";" & chkW2C5.Checked & ";"
        WHD = ddlWeeklyHalfDay.Text & ";" & chkWHD1.Checked & ";" & chkWHD2.Checked & ";" & chkWHD3.Checked & ";" & chkWHD4.Checked & ";" & chkWHD5.Checked & ";"
        ' The edit path sends break deduction as 1 or 0.
        Dim blnDedBrk As Integer
        blnDedBrk = 0
        If chkDeductBreakHrs.Checked = True Then
            blnDedBrk = 1
        End If
        If AttendanceRuleId <> 0 Then
            ' The caption set in Page_Load selects the operation; any caption other than "save",
            ' ignoring case, is treated as delete.
            If btnOK.Text.ToLower = "save" Then
                Dim ErrorStatus As Integer
                ' Apostrophes are stripped and "#" is replaced before the name is stored;
                ' ErrorStatus 1 reports a duplicate name and keeps the button enabled for another
                ' try.
                objMasters.AddEditAttendanceRule(txtAttendanceRule.Text.Replace("'", "").Replace("#", "@123456"), LComing, EGoing, ddlFormula.Text, WOD1, WOD2, WHD, AbDuration, HfDuration, AttendanceRuleId, blnDedBrk, ErrorStatus)
                If ErrorStatus = 1 Then
                    ltlMessage.Text = "Duplicate Attendance Rule name."
                    Exit Sub
                Else
                    ltlMessage.Text = "Attendance Rule details saved successfully."
                    ' Disabling the button stops the same change from being submitted twice.
                    btnOK.Enabled = False
                End If
            Else
                Dim ErrorStatus As Integer
                ' ErrorStatus 1 means records using this rule exist, and nothing is deleted.
                objMasters.DeleteAttendanceRule(AttendanceRuleId, ErrorStatus)
                If ErrorStatus = 1 Then
                    ltlMessage.Text = "Records with this Attendance Rule exist. Unable to delete."
                Else
                    ltlMessage.Text = "Attendance Rule deleted successfully."
                    btnOK.Enabled = False
                End If
            End If
        Else
            Dim ErrorStatus As Integer = 0
            ' Passes id 0 for a new rule; CInt of a checked box gives -1 in Visual Basic, so this
            ' path sends -1 or 0 where the edit path sends 1 or 0.
            objMasters.AddEditAttendanceRule(txtAttendanceRule.Text.Replace("'", "").Replace("#", "@123456"), LComing, EGoing, ddlFormula.Text, WOD1, WOD2, WHD, AbDuration, HfDuration, AttendanceRuleId, CInt(chkDeductBreakHrs.Checked), ErrorStatus)
            If ErrorStatus = 1 Then
                ltlMessage.Text = "Error: Duplicate Attendance Rule name."
                Exit Sub
            End If
            ltlMessage.Text = "Attendance Rule details added successfully."
            btnOK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Also called directly from Page_Load. Every control is re-enabled first so that leaving Flex
    ''' Punch restores editing, though the 3600 values stay in the boxes.
    ''' </summary>
    Protected Sub ddlFormula_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlFormula.SelectedIndexChanged
        txtLateGrace.Enabled = True
        txtEarlyGrace.Enabled = True
        chkDeductBreakHrs.Enabled = True
        ' Flex Punch fixes both grace times at 3600 and turns break deduction off, and these
        ' values are what btnOK_Click will save.
        If ddlFormula.Text = "Flex Punch" Then
            txtLateGrace.Enabled = False
            txtEarlyGrace.Enabled = False
            chkDeductBreakHrs.Enabled = False
            chkDeductBreakHrs.Checked = False
            txtLateGrace.Text = 3600
            txtEarlyGrace.Text = 3600
        End If
    End Sub
End Class
