Imports System.Web.UI.WebControls

Partial Class AddEdit_AddEditLeaveRecord
    Inherits System.Web.UI.Page

    Protected WithEvents item1 As Global.OboutInc.EasyMenu_Pro.MenuItem
    Protected WithEvents EasymenuTabStrip As Global.OboutInc.EasyMenu_Pro.EasyMenu
    Protected WithEvents lblLeaveRecordId As Label
    Protected WithEvents lblEmployeeId As Label
    Protected WithEvents txtFromDate As TextBox
    Protected WithEvents calfromDate As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents txtToDate As TextBox
    Protected WithEvents calToDate As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents drpLeaveType As DropDownList
    Protected WithEvents drpValue As DropDownList
    Protected WithEvents drpLeaveStatus As DropDownList
    Protected WithEvents txtApprovedDate As TextBox
    Protected WithEvents calApprovedDate As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents txtApprovedBy As TextBox
    Protected WithEvents txtReason As TextBox
    Protected WithEvents txtRemark As TextBox
    Protected WithEvents ltlMessage As Literal
    Protected WithEvents btnOK As Button
    Protected WithEvents btnBack As Button

    Public leaveRecordId As Integer

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        If Request.QueryString("EmployeeId") Is Nothing Then
            Response.Redirect("~/LeaveRecords.aspx")
        Else
            Response.Redirect("~/AddEdit/employee/EmployeeLeaveRecords.aspx?EmployeeId=" & Request.QueryString("EmployeeId") & "&EmpLeaveLeaveType=" & Request.QueryString("EmpLeaveLeaveType") & "&EmpLeaveMonth=" & Request.QueryString("EmpLeaveMonth") & "&EmpLeaveYear=" & Request.QueryString("EmpLeaveYear"))
        End If
    End Sub

    ''' <summary>
    ''' On the first request only, this fills the leave-type list, then picks one of three modes
    ''' from the query string. No Code means Add for the employee in EmployeeId. A nonzero Code
    ''' means Save, or Delete when Command is present. Postbacks skip all of this, so the controls
    ''' keep the values the user entered.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then
            btnOK.Text = "Add"
            ' The label stores the record id across postbacks because the page object and its
            ' public field are rebuilt on every request. btnOK_Click reads the id back from here,
            ' and 0 means a new record.
            lblLeaveRecordId.Text = 0
            Dim masters As New FenreNorLibrary.Masters
            Dim leaveTypes As New DataSet
            masters.GetLeaveTypes(leaveTypes)

            drpLeaveType.DataSource = leaveTypes.Tables(0)
            drpLeaveType.DataTextField = "LeaveTypeCode"
            drpLeaveType.DataValueField = "LeaveTypeId"
            drpLeaveType.DataBind()

            ' A Code that cannot be converted to Integer becomes 0. The inner block is then
            ' skipped and the button stays "Add".
            If (Not Request.QueryString("Code") Is Nothing) Then
                Try
                    leaveRecordId = Request.QueryString("Code")
                Catch ex As Exception
                    leaveRecordId = 0
                End Try


                lblLeaveRecordId.Text = leaveRecordId

                ' The button caption doubles as the mode flag. btnOK_Click compares it with "save"
                ' and treats any other caption on a nonzero id as a delete.
                If (leaveRecordId <> 0) Then

                    If (Request.QueryString("Command") Is Nothing) Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    Dim leaveRecord As New DataSet
                    Dim empMng As New FenreNorLibrary.EmployeeManagement
                    empMng.GetEmployeeLeaveDetails(leaveRecord, leaveRecordId)
                    ' With no row, the button is disabled and the method returns before any column
                    ' is read. The form stays blank instead of failing on Rows(0).
                    If leaveRecord.Tables(0).Rows.Count = 0 Then
                        ltlMessage.Text = "Record does not exist."
                        btnOK.Enabled = False
                        Exit Sub
                    End If
                    calfromDate.SelectedDate = CDate(leaveRecord.Tables(0).Rows(0)("FromDate"))
                    calToDate.SelectedDate = CDate(leaveRecord.Tables(0).Rows(0)("ToDate"))
                    drpLeaveType.SelectedValue = leaveRecord.Tables(0).Rows(0)("LeaveTypeId")

                    drpLeaveStatus.Text = leaveRecord.Tables(0).Rows(0)("Status")
                    drpValue.Text = leaveRecord.Tables(0).Rows(0)("LeaveValue").ToString
                    Try
                        ' A year of 1900 is the stored placeholder for "not approved" (btnOK_Click
                        ' writes 1900-01-01 when the box is empty), so it is shown as blank. A
                        ' value CDate cannot convert, such as DBNull, lands in the Catch and is
                        ' blanked the same way.
                        If CDate(leaveRecord.Tables(0).Rows(0)("Approveddate")).Year = 1900 Then
                            txtApprovedDate.Text = ""
                            calApprovedDate.SelectedDate = Date.MinValue
                        Else
                            calApprovedDate.SelectedDate = CDate(leaveRecord.Tables(0).Rows(0)("Approveddate"))
                        End If
                    Catch ex As Exception
                        txtApprovedDate.Text = ""
                        calApprovedDate.SelectedDate = Date.MinValue
                    End Try

                    ' The Try covers an ApprovedBy value that cannot be assigned as text, such as
                    ' a database null, and leaves the box empty.
                    Try
                        txtApprovedBy.Text = leaveRecord.Tables(0).Rows(0)("ApprovedBy")
                    Catch ex As Exception
                        txtApprovedBy.Text = ""
                    End Try
                    txtReason.Text = leaveRecord.Tables(0).Rows(0)("Reason")
                    txtRemark.Text = leaveRecord.Tables(0).Rows(0)("Remark")
                    lblEmployeeId.Text = leaveRecord.Tables(0).Rows(0)("EmployeeId")

                    ' DateFirstMonth makes each calendar open on the month of its loaded date. It
                    ' is skipped for the 1900 placeholder so the calendar does not open on that
                    ' year.
                    If calToDate.SelectedDate.Year <> 1900 Then
                        calToDate.DateFirstMonth = calToDate.SelectedDate
                    End If

                    If calfromDate.SelectedDate.Year <> 1900 Then
                        calfromDate.DateFirstMonth = calfromDate.SelectedDate
                    End If

                    If txtApprovedDate.Text = "1900-01-01" Then
                        txtApprovedDate.Text = ""
                    End If
                End If
            Else
                ' In Add mode both dates default to today and the employee comes straight from the
                ' query string.
                calfromDate.SelectedDate = Date.Now
                calToDate.SelectedDate = Date.Now
                Try
                    lblEmployeeId.Text = Request.QueryString("EmployeeId")
                Catch ex As Exception
                    lblEmployeeId.Text = "0"
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Validation runs in order: same year, then from ≤ to, then frozen days, then approved date.
    ''' Each check writes a message and returns before any database call.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        ' Both dates must share a year because the final RecalculateLeaves call is passed only the
        ' from-date's year.
        If (calfromDate.SelectedDate.Year <> calToDate.SelectedDate.Year) Then
            ltlMessage.Text = "Leaves cannot be applied across year. Please select dates between same year."
            Exit Sub
        End If
        If (calfromDate.SelectedDate > calToDate.SelectedDate) Then
            ltlMessage.Text = "From date of Leave cannot be greater than To Date."
            Exit Sub
        End If

        Dim masters As New FenreNorLibrary.Masters
        Dim FrozenFlag As Integer = 0
        ' Every day from the from-date through the to-date inclusive is checked against the freeze
        ' flag. The first frozen day stops the save and is named in the message.
        Dim d As Date = calfromDate.SelectedDate
        While (d <= calToDate.SelectedDate)

            masters.CheckIsFreezed(d.ToString("yyyy-MM-dd"), FrozenFlag)
            If (FrozenFlag = 1) Then
                ltlMessage.Text = "Can't add/edit Leave record for the day " & d.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " as attendance is already freezed."
                Exit Sub
            End If
            d = d.AddDays(1)
        End While

        ' The string is converted to the 1900-01-01 placeholder, which is what gets stored when
        ' the box is empty. Text that is not blank and cannot be parsed is rejected instead.
        Dim approvedDate As Date = "1900-01-01"
        Try
            approvedDate = CDate(txtApprovedDate.Text)
        Catch ex As Exception
            If txtApprovedDate.Text.Trim() <> "" Then
                ltlMessage.Text = "Approved date is not valid."
                Exit Sub
            End If
        End Try

        Dim leaveValue As Double = 1

        ' Only these four exact captions change the value. Any other text keeps the full-day
        ' default of 1.
        Select Case drpValue.Text
            Case "Full Day"
                leaveValue = 1
            Case "1/2 Day"
                leaveValue = 0.5
            Case "1/4 Day"
                leaveValue = 0.25
            Case "3/4 day"
                leaveValue = 0.75
        End Select
        Dim leaveDays As Integer
        ' DateDiff counts day boundaries, so the +1 makes the range inclusive. For example, 3 Mar
        ' to 5 Mar gives 2 + 1 = 3 days.
        leaveDays = DateDiff(DateInterval.Day, calfromDate.SelectedDate, calToDate.SelectedDate) + 1
        ' Duplicate is read back after each library call. A value of 1 means the library rejected
        ' the action: a duplicate on add or edit, or a missing record on delete.
        Dim Duplicate As Integer = 0
        leaveRecordId = lblLeaveRecordId.Text


        Dim Mng As New FenreNorLibrary.EmployeeManagement
        If (leaveRecordId <> 0) Then
            If (btnOK.Text.ToLower = "save") Then
                ' The approved date goes to the library as a yyyy-MM-dd string, while the from and
                ' to dates go as Date values.
                Mng.EditEmployeeLeaveRecord(leaveRecordId, calfromDate.SelectedDate, calToDate.SelectedDate, leaveDays, drpLeaveType.SelectedValue, drpValue.Text, txtReason.Text.Replace("'", "").Replace("#", "@123456"), drpLeaveStatus.Text, txtApprovedBy.Text.Replace("'", "").Replace("#", "@123456"), approvedDate.ToString("yyyy-MM-dd"), txtRemark.Text.Replace("'", "").Replace("#", "@123456"), leaveValue, Duplicate, CInt(Session("SystemUserId")))
                If (Duplicate = 1) Then
                    ltlMessage.Text = "Duplicate Leave Record."
                    Exit Sub
                Else
                    ltlMessage.Text = "Leave details saved successfully."
                    btnOK.Enabled = False
                End If

            Else
                ' On a failed delete the method does not return early. The Duplicate check below
                ' still stops the recalculation.
                Mng.DeleteEmployeeLeaveRecord(leaveRecordId, Duplicate, CInt(Session("SystemUserId")))
                If (Duplicate = 1) Then
                    ltlMessage.Text = "Record does not exist. Unable to delete."
                Else
                    ltlMessage.Text = "Leave Deleted successfully."
                    btnOK.Enabled = False
                End If
            End If
        Else
            Duplicate = 0
            ' leaveRecordId is passed in here as well as in the edit path. After a success the
            ' button is disabled, so the same submission cannot be sent twice.
            Mng.AddEmployeeLeaveRecord(lblEmployeeId.Text, calfromDate.SelectedDate, calToDate.SelectedDate, leaveDays, drpLeaveType.SelectedValue, drpValue.Text, txtReason.Text.Replace("'", "").Replace("#", "@123456"), drpLeaveStatus.SelectedValue, txtApprovedBy.Text.Replace("'", "").Replace("#", "@123456"), approvedDate.ToString("yyyy-MM-dd"), txtRemark.Text.Replace("'", "").Replace("#", "@123456"), leaveValue, leaveRecordId, Duplicate, CInt(Session("SystemUserId")))
            If (Duplicate = 1) Then
                ltlMessage.Text = "Error: Duplicate Record."
                Exit Sub
            Else
                ltlMessage.Text = "Leave details added successfully."
                btnOK.Enabled = False
            End If
        End If

        ' Leave totals are recalculated only after a successful add, edit or delete, for the
        ' from-date's year and the employee shown in the label.
        If (Duplicate = 0) Then
            Mng.RecalculateLeaves(calfromDate.SelectedDate.Year, lblEmployeeId.Text)
        End If

    End Sub

End Class
