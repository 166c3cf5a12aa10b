Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data

''' <summary>
''' Handles adding, editing or deleting one on-duty record, with the mode chosen from the query
''' string. On the first request, Page_Load fills the hour and minute drop-downs and then reads
''' "Code" and "Command". A non-zero Code loads that record and sets the button to Save, or to
''' Delete when Command is present; with no Code, the page prepares a new record for the EmployeeId
''' in the query string. The record id and employee id are kept across the postback in
''' lblODRecordIdId and lblEmployeeId. btnOK_Click reads them back, together with the button text,
''' and after checking dates, frozen days and times it dispatches to edit, delete or add.
''' </summary>
Public Class AddEdit_AddEditODRecord
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents item1 As Global.OboutInc.EasyMenu_Pro.MenuItem
    Protected WithEvents EasymenuTabStrip As Global.OboutInc.EasyMenu_Pro.EasyMenu
    Protected WithEvents lblODRecordIdId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblEmployeeId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtFromDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents calfromDate As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents txtToDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents calToDate As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents drpInTimeHr As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpInTimeMin As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpOutTimeHr As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpOutTimeMin As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpOnDutyStatus As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtApprovedDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents calApprovedDate As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents txtApprovedBy As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtReason As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRemark As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ltlMessage As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents btnOK As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Holds the record id only for the current request, because a new page instance handles each
    ''' request; btnOK_Click therefore reloads it from lblODRecordIdId.
    ''' </summary>
    Public odId As Integer

    ''' <summary>
    ''' Casts the context profile to the typed profile class, hiding the base property of the same
    ''' name.
    ''' </summary>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Without EmployeeId the user returns to the general list; otherwise EmpODMonth and
        ' EmpODYear are passed through as received, and a missing one becomes an empty string in
        ' the concatenation.
        If Request.QueryString("EmployeeId") Is Nothing Then
            Response.Redirect("~/ODRecords.aspx")
        Else
            Response.Redirect("~/AddEdit/employee/EmployeeOnDutyRecords.aspx?EmployeeId=" & Request.QueryString("EmployeeId").ToString() & "&EmpODMonth=" & Request.QueryString("EmpODMonth") & "&EmpODYear=" & Request.QueryString("EmpODYear"))
        End If
        
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' On postbacks, view state keeps the list items and labels, so filling the lists again
        ' would append duplicate entries.
        If Not IsPostBack Then
            Dim i As Integer = 0
            'add items of hours and minutes in dropdown lists

            While i < 24
                ' Zero-padding makes the values "00" to "23", e.g. 7 becomes "07". These match the
                ' "HH" format used when a stored record's time is selected below.
                If i < 10 Then
                    drpInTimeHr.Items.Add("0" & CStr(i))
                    drpOutTimeHr.Items.Add("0" & CStr(i))
                Else
                    drpInTimeHr.Items.Add(CStr(i))
                    drpOutTimeHr.Items.Add(CStr(i))
                End If

                i = i + 1
            End While

            i = 0

            ' Minutes "00" to "59" are built the same way so that they match the "mm" format used
            ' below.
            While i < 60
                If i < 10 Then
                    drpInTimeMin.Items.Add("0" & CStr(i))
                    drpOutTimeMin.Items.Add("0" & CStr(i))
                Else
                    drpInTimeMin.Items.Add(CStr(i))
                    drpOutTimeMin.Items.Add(CStr(i))
                End If

                i = i + 1
            End While
            btnOK.Text = "Add"
            ' Zero in this label marks add mode, and btnOK_Click reads it back on postback.
            lblODRecordIdId.Text = 0
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    ' The implicit string-to-Integer conversion throws on non-numeric text, and
                    ' the catch turns that into 0. When Code is present but ends up 0, neither the
                    ' load branch nor the new-record branch runs, so the employee id and dates
                    ' stay unset.
                    odId = Request.QueryString("Code")
                Catch ex As Exception
                    odId = 0
                End Try
                lblODRecordIdId.Text = odId
                If odId <> 0 Then
                    ' Command of any value selects delete mode. btnOK_Click deletes for any button
                    ' text other than "save".
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If
                    Dim ODs As New DataSet
                    Dim objEmployeeMasters As New FenreNorLibrary.EmployeeManagement()
                    objEmployeeMasters.GetEmployeeOnDutyDetails(ODs, odId)
                    ' With no table or no row, the button is disabled and the fields stay blank.
                    If ODs.Tables.Count = 0 OrElse ODs.Tables(0).Rows.Count = 0 Then
                        ltlMessage.Text = "Record does not exist."
                        btnOK.Enabled = False
                        Exit Sub
                    End If

                    calfromDate.SelectedDate = ODs.Tables(0).Rows(0)("FromDate")
                    calToDate.SelectedDate = ODs.Tables(0).Rows(0)("ToDate")
                    ' The stored value goes through a string into a Date, and only its hour and
                    ' minute are used. The formatted values must exist in the lists filled above
                    ' for the selection to succeed.
                    Dim TempTime As Date = ODs.Tables(0).Rows(0)("InTime").ToString
                    drpInTimeHr.SelectedValue = TempTime.ToString("HH")
                    drpInTimeMin.SelectedValue = TempTime.ToString("mm")
                    TempTime = ODs.Tables(0).Rows(0)("OutTime").ToString
                    drpOutTimeHr.SelectedValue = TempTime.ToString("HH")
                    drpOutTimeMin.SelectedValue = TempTime.ToString("mm")
                    drpOnDutyStatus.Text = ODs.Tables(0).Rows(0)("Status")
                    Try

                        ' Year 1900 is treated as "not approved", matching the 1900-01-01 value
                        ' btnOK_Click sends when the approved date box is empty. The catch also
                        ' covers a DBNull or non-date value.
                        If CDate(ODs.Tables(0).Rows(0)("Approveddate")).Year = 1900 Then
                            Me.txtApprovedDate.Text = ""
                            Me.calApprovedDate.SelectedDate = Nothing
                        Else
                            calApprovedDate.SelectedDate = ODs.Tables(0).Rows(0)("Approveddate")
                        End If
                    Catch ex As Exception
                        Me.txtApprovedDate.Text = ""
                        Me.calApprovedDate.SelectedDate = Nothing
                    End Try

                    Try
                        ' Converting DBNull to String throws, so a missing approver becomes an
                        ' empty box.
                        txtApprovedBy.Text = ODs.Tables(0).Rows(0)("ApprovedBy")
                    Catch ex As Exception
                        txtApprovedBy.Text = ""
                    End Try

                    txtReason.Text = ODs.Tables(0).Rows(0)("Reason")
                    txtRemark.Text = ODs.Tables(0).Rows(0)("Remark")
                    lblEmployeeId.Text = ODs.Tables(0).Rows(0)("EmployeeId")
                    ' Opens each calendar on the month of its stored date instead of the current
                    ' month.
                    calfromDate.DateFirstMonth = calfromDate.SelectedDate
                    calToDate.DateFirstMonth = calToDate.SelectedDate

                    ' Clears the box if the placeholder date still appears as text.
                    If (Me.txtApprovedDate.Text = "1900-01-01") Then
                        Me.txtApprovedDate.Text = ""
                    End If

                End If
            Else
                Try
                    lblEmployeeId.Text = Request.QueryString("EmployeeId")
                Catch ex As Exception
                    lblEmployeeId.Text = 0
                End Try
                ' A new record starts with both dates set to today.
                calfromDate.SelectedDate = Date.Now
                calToDate.SelectedDate = Date.Now
            End If
        End If

    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
     

        ' Validation runs in a fixed order: date range, frozen days, approved date, then times.
        ' Each failure shows a message and stops before any record is written.
        If Me.calfromDate.SelectedDate > Me.calToDate.SelectedDate Then
            ltlMessage.Text = "From date of OD record cannot be greater than To Date."
            Exit Sub
        End If

        Dim objMaster As New FenreNorLibrary.Masters()

        Dim check As Integer = 0

        Dim loopDate As Date = calfromDate.SelectedDate


        ' Every day from the From date to the To date inclusive is checked, e.g. the 1st to the
        ' 3rd checks three days. The loop stops at the first day for which check is 1 after the
        ' call.
        While (loopDate <= calToDate.SelectedDate)
            objMaster.CheckIsFreezed(CStr(loopDate.ToString("yyyy-MM-dd")), check)
            If check = 1 Then
                ltlMessage.Text = "Can't add/edit OD record for the day " & loopDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " as attendance is already freezed."
                Exit Sub
            End If
            loopDate = loopDate.AddDays(1)
        End While
        
        ' An empty box keeps the 1900-01-01 placeholder, while non-empty text that CDate cannot
        ' parse in the current culture is rejected.
        Dim ApprovedDate As Date = CDate("1900-01-01")
        Try
            ApprovedDate = CDate(txtApprovedDate.Text)
        Catch ex As Exception
            If txtApprovedDate.Text.Trim() <> "" Then
                ltlMessage.Text = "Approved date is not valid."
                Exit Sub
            End If
        End Try


        Dim ReturnCode As Integer = 0

        ' Both times are placed on today's date only to measure the gap, so the out time must be
        ' later on the same day. E.g. 09:30 to 17:15 gives 465 minutes, while 22:00 to 06:00 gives
        ' a negative value and is rejected.
        Dim InTime As New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, drpInTimeHr.SelectedValue, drpInTimeMin.SelectedValue, 0)
        Dim OutTime As New Date(InTime.Year, InTime.Month, InTime.Day, drpOutTimeHr.SelectedValue, drpOutTimeMin.SelectedValue, 0)
        Dim interval As TimeSpan = OutTime - InTime
        Dim difference As Integer = CInt(interval.TotalMinutes)


        If difference <= 0 Then
            ltlMessage.Text = "In time must be less than Out time."
            Exit Sub
        End If

        ' Reloaded from the label because odId was reset to 0 on this postback.
        odId = lblODRecordIdId.Text

        Dim objEmployeeOnDutyRecord As New FenreNorLibrary.EmployeeManagement()

        'EDIT RECORD      
        If odId <> 0 Then
            ' The button text set in Page_Load is what separates save from delete here.
            If btnOK.Text.ToLower = "save" Then
                ' Apostrophes are removed from the text fields and "#" is replaced by a marker
                ' string before they are passed on. ReturnCode is read after the call, and 1 is
                ' reported as a duplicate.
                objEmployeeOnDutyRecord.EditEmployeeOnDutyRecord(odId, lblEmployeeId.Text, calfromDate.SelectedDate, calToDate.SelectedDate, InTime, OutTime, difference, txtReason.Text.Replace("'", "").Replace("#", "@123456"), drpOnDutyStatus.SelectedValue, txtApprovedBy.Text.Replace("'", "").Replace("#", "@123456"), ApprovedDate.ToString("yyyy-MM-dd"), txtRemark.Text.Replace("'", "").Replace("#", "@123456"), ReturnCode, Session("SystemUserId"))

                If ReturnCode = 1 Then
                    ltlMessage.Text = "Duplicate Shift."
                    Exit Sub
                Else
                    ltlMessage.Text = "Shift details saved successfully."
                    ' Disabling the button after success blocks a second submit of the same form.
                    btnOK.Enabled = False
                End If
            Else

                ' A ReturnCode of 1 after this call is reported as a missing record.
                objEmployeeOnDutyRecord.DeleteEmployeeOnDutyRecord(odId, ReturnCode, Session("SystemUserId"))

                If ReturnCode = 1 Then
                    ltlMessage.Text = "Record does not exist. Unable to delete."
                    Exit Sub
                Else
                    ltlMessage.Text = "OD Deleted successfully."
                    btnOK.Enabled = False
                    Exit Sub
                End If
            End If
        Else

            ' Reset so that the value checked after the add call comes from that call alone.
            ReturnCode = 0
            'ADD RECORD
            objEmployeeOnDutyRecord.AddEmployeeOnDutyRecord(lblEmployeeId.Text, calfromDate.SelectedDate, calToDate.SelectedDate, InTime, OutTime, difference, txtReason.Text.Replace("'", "").Replace("#", "@123456"), drpOnDutyStatus.SelectedValue, txtApprovedBy.Text.Replace("'", "").Replace("#", "@123456"), ApprovedDate.ToString("yyyy-MM-dd"), txtRemark.Text.Replace("'", "").Replace("#", "@123456"), odId, ReturnCode, Session("SystemUserId"))

            If ReturnCode = 1 Then
                ltlMessage.Text = "Error: Duplicate Record."
                Exit Sub
            Else
                ltlMessage.Text = "OD details added successfully."
                ' As with edit, a successful add leaves the button disabled until the page is
                ' reopened.
                btnOK.Enabled = False
            End If


        End If

    End Sub

End Class
