' Code-behind for a page where a signed-in employee applies for leave and emails the request to
' chosen department heads. Page_Load reads the employee from session state and, on the first
' request only, fills the leave-type and department-head lists. The leave-type and to-date
' handlers keep the balance box and the duration list in step with the user's choices.
' btn_Apply_Click validates the form, builds an EssEmployee entry, saves it through EssManagement
' and, on success, calls SendMailToDepartmentHead, which uses GenerateMailBodyContent to build an
' HTML summary.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Partial Public Class AssignLeavePage
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Filled from session on every request, including postbacks, so the event handlers below can
    ''' use them.
    ''' </summary>
    Dim strEmpId As String
    Dim strEmpName As String
    Dim strEmpCode As String

#Region "--Events--"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the presence of "EmpID" is tested, but the other two keys are read unguarded with
        ' ToString, so all three must be set together.
        If (Session("EmpID") IsNot Nothing) Then
            strEmpId = Session("ID").ToString
            strEmpName = Session("EmpName").ToString
            strEmpCode = Session("EmpID").ToString
            ' Binding happens only on the first request; rebinding on a postback would replace the
            ' lists and drop the user's selections before the click handler reads them.
            If Not IsPostBack Then
                hdntxtId.Value = strEmpId
                txt_EmpCode.Text = strEmpCode
                txt_EmpName.Text = strEmpName
                LoadLeaveTypes()
                LoadDepartmentHeadsEmails()
            End If
        Else
            ' With no session, a startup script sends the parent window, not just this frame, back
            ' to ../Default.aspx.
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub

    ''' <summary>
    ''' Department comes from Session("DepartmentId"). If the query returns no rows, the list stays
    ''' empty, and btn_Apply_Click then always stops at its "Select Department head" check.
    ''' </summary>
    Public Sub LoadDepartmentHeadsEmails()
        Dim objESall As New FenreNorLibrary.EssManagement
        Dim DsDeptheads As New DataSet
        objESall.GetDepartmentHeads(CInt(Session("DepartmentId")), DsDeptheads)
        If DsDeptheads.Tables(0).Rows.Count > 0 Then
            lstHeads.DataSource = DsDeptheads.Tables(0)
            ' Email is both text and value; btn_Apply_Click joins the selected Values into the
            ' recipient list.
            lstHeads.DataTextField = "Email"
            lstHeads.DataValueField = "Email"
            lstHeads.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' GetLeaveTypes is expected to fill Tables(0) with LeaveTypeId and LeaveType columns, which
    ''' the placeholder row below writes to.
    ''' </summary>
    Sub LoadLeaveTypes()
        Dim Objallem As New FenreNorLibrary.EssManagement
        Dim DsLeaveTypes As New DataSet

        Objallem.GetLeaveTypes(DsLeaveTypes)
        Dim dr As DataRow = DsLeaveTypes.Tables(0).NewRow()
        ' The placeholder uses id 0, which btn_Apply_Click treats the same as no selection.
        dr("LeaveTypeId") = 0
        dr("LeaveType") = "- Select -"
        DsLeaveTypes.Tables(0).Rows.InsertAt(dr, 0)
        ' Binding to the DataSet itself uses its first table, the one the placeholder row was
        ' inserted into.
        drp_LeaveType.DataSource = DsLeaveTypes
        drp_LeaveType.DataTextField = "LeaveType"
        drp_LeaveType.DataValueField = "LeaveTypeId"
        drp_LeaveType.DataBind()
        drp_LeaveType.SelectedValue = CStr(0)
    End Sub


    Protected Sub drp_LeaveType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drp_LeaveType.SelectedIndexChanged
        Dim objESal As New FenreNorLibrary.EssManagement
        ' The placeholder value is "0", not empty, so choosing it still runs the balance query;
        ' only an empty value clears the box.
        If Not drp_LeaveType.SelectedValue.ToString = "" Then
            Dim ds As New DataSet
            objESal.GetLeaveBalance(ds, Session("ID").ToString, drp_LeaveType.SelectedValue.ToString)
            If ds.Tables(0).Rows.Count > 0 Then
                ' Balance is LeavesAllocated minus LeavesTaken from the first row, parsed as
                ' Single; for example 12 and 3.5 show "8.5".
                txt_LeaveBalance.Text = Convert.ToString(Single.Parse(ds.Tables(0).Rows(0).Item("LeavesAllocated").ToString) - Single.Parse(ds.Tables(0).Rows(0).Item("LeavesTaken").ToString))
            Else
                ' "NA" is a marker: btn_Apply_Click refuses to apply when it sees it.
                txt_LeaveBalance.Text = "NA"
            End If

        Else
            txt_LeaveBalance.Text = ""
            Exit Sub
        End If

    End Sub

    Protected Sub txt_ToDate_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Unreadable or empty dates leave the duration list as it is.
        Dim FromDate, Todate As DateTime
        ' Both dates must parse before the duration list is touched.
        If Not (DateTime.TryParse(txt_FromDate.Text, FromDate) AndAlso DateTime.TryParse(txt_ToDate.Text, Todate)) Then Exit Sub

        ' Part-day durations make sense only for a single date, so the list is usable only when
        ' both dates are equal (time of day included in the comparison).
        If FromDate = Todate Then
            drp_Duration.Enabled = True
        Else
            drp_Duration.Enabled = False
        End If
    End Sub


#Region " -Code to Apply New Leave-"

    Protected Sub btn_Apply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Apply.Click
        Dim ObjLeaveentryNew As New FenreNorLibrary.EssEmployee
        Dim objESall As New FenreNorLibrary.EssManagement
        Dim ResetValue As Integer
        Dim FrmDt As New Date
        Dim Todt As New Date

        Dim EmailIds As String
        ' An empty value or the placeholder "0" counts as no leave type chosen.
        If drp_LeaveType.SelectedValue.ToString = "" Or drp_LeaveType.SelectedValue.ToString = "0" Then
            Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "Alert", "alert('Select LeaveType.');", True)
            drp_LeaveType.Focus()
            Exit Sub
        End If
        EmailIds = ""
        Dim i As Integer = 0
        ' Selected heads are joined with a trailing comma; for two heads A and B this gives "A,B,"
        ' and the TrimEnd below leaves "A,B".
        For i = 0 To lstHeads.Items.Count - 1
            If lstHeads.Items(i).Selected Then
                EmailIds = EmailIds & lstHeads.Items(i).Value & ","
            End If
        Next
        If EmailIds = "" Then
            Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "Alert", "alert('Select Department head mail id.');", True)
            lstHeads.Focus()
            Exit Sub
        Else
            EmailIds = EmailIds.TrimEnd(","c)
        End If
        ' Starts True so an empty box does not count as a parse failure; empty boxes are rejected
        ' by the next check instead.
        Dim validDates As Boolean = True
        If txt_FromDate.Text <> "" Then
            validDates = DateTime.TryParse(txt_FromDate.Text, FrmDt)
        End If
        If txt_ToDate.Text <> "" Then
            ' AndAlso with the earlier result keeps validDates False if either date failed to
            ' parse.
            validDates = DateTime.TryParse(txt_ToDate.Text, Todt) AndAlso validDates
        End If

        If txt_FromDate.Text = "" OrElse txt_ToDate.Text = "" Then
            Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Select Fromdate and Todate .');", True)
            Exit Sub
        End If
        ' A failed parse leaves the date at its default value, but validDates already rejects that
        ' case; here a start date after the end date is also refused.
        If Not validDates OrElse FrmDt > Todt Then
            Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Select Fromdate and Todate Correctly.');", True)
            Exit Sub
        End If
        If txt_LeaveBalance.Text = "NA" Then
            Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('You don\'t have Leave Balance to apply for this Leavetype');", True)
            Exit Sub
        End If

        Dim dtdifference As TimeSpan
        Dim TotalDuration As Double


        ' Same-day leave takes the chosen duration and one total day.
        If FrmDt = Todt Then
            ObjLeaveentryNew.Duration = drp_Duration.SelectedValue
            ObjLeaveentryNew.Totaldays = "1"


        Else
            ' Part-day durations apply to a single date only, so a range counts full days.
            drp_Duration.SelectedIndex = 0
            ' Inclusive count: a start on the 1st and an end on the 3rd differ by 2 days, plus 1
            ' gives 3.
            dtdifference = Todt - FrmDt
            TotalDuration = dtdifference.TotalDays + 1
            ObjLeaveentryNew.Duration = Convert.ToString(TotalDuration)
            ObjLeaveentryNew.Totaldays = Convert.ToString(TotalDuration)
        End If
        ' Duration set above is overwritten here with the fraction mapped from the selected item's
        ' text; for a range, index 0 was forced, so it is whatever item 0's text maps to. Text
        ' matching none of the cases keeps 1.
        Dim DurationValue As Double = 1
        Select Case drp_Duration.SelectedItem.Text
            Case "Full Day"
                DurationValue = 1
                Exit Select
            Case "1/2 Day"
                DurationValue = 0.5
                Exit Select
            Case "1/4 Day"
                DurationValue = 0.25
                Exit Select
            ' Case labels are compared as written, so the list's item texts must match these
            ' strings exactly for the fractions to apply.
            Case "3/4 day"
                DurationValue = 0.75
                Exit Select
        End Select
        ObjLeaveentryNew.Duration = Convert.ToString(DurationValue)

        ObjLeaveentryNew.EmployeeId = Session("ID").ToString
        ObjLeaveentryNew.LeaveTypeId = drp_LeaveType.SelectedValue
        ' The dates are stored as the raw textbox text, not the parsed values checked above.
        ObjLeaveentryNew.FromDate = txt_FromDate.Text
        ObjLeaveentryNew.ToDate = txt_ToDate.Text
        ObjLeaveentryNew.Remarks = txt_Remarks.Text
        ObjLeaveentryNew.Reason = txtReason.Text
        ObjLeaveentryNew.Status = "Applied"
        ObjLeaveentryNew.Leavevalue = drp_Duration.SelectedItem.Text
        ' ResetValue is set by AddEmpLeaveEntry: 0 means saved, 1 means failed; any other value
        ' shows no message.
        objESall.AddEmpLeaveEntry(ObjLeaveentryNew, ResetValue)
        If ResetValue = 0 Then
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Added Successfully.');", True)
            ' The mail is sent before the form is cleared because SendMailToDepartmentHead and
            ' GenerateMailBodyContent read the leave-type selection, the name and the remarks from
            ' the page controls.
            SendMailToDepartmentHead(ObjLeaveentryNew, EmailIds)
            drp_LeaveType.SelectedIndex = 0
            txt_LeaveBalance.Text = ""
            txt_FromDate.Text = ""
            ' Assigning a default DateTime clears the calendar selections along with the text
            ' boxes.
            cal_FromDate.SelectedDate = New DateTime()
            txt_ToDate.Text = ""
            cal_ToDate.SelectedDate = New DateTime()
            txt_Remarks.Text = ""

        ElseIf ResetValue = 1 Then
            Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Add. Please contact admin.');", True)
        End If
    End Sub

    ''' <summary>
    ''' Returns the result of EssManagement.Sendmail, or "" if sending throws, because the exception
    ''' is caught and discarded; btn_Apply_Click ignores the return value.
    ''' </summary>
    Function SendMailToDepartmentHead(ByVal objLeaveEntry As FenreNorLibrary.EssEmployee, ByVal EmailIds As String) As String
        SendMailToDepartmentHead = ""
        Dim FromDate As String = objLeaveEntry.FromDate
        Dim EToDate As String = objLeaveEntry.ToDate
        ' The subject uses the leave type's display text and the unformatted date strings, while
        ' the body shows the dates reformatted.
        Dim Subject As String = drp_LeaveType.Items(drp_LeaveType.SelectedIndex).Text + " Applied By Employee '" + txt_EmpName.Text + "' from " + FromDate + " To " + EToDate
        Dim body As String = GenerateMailBodyContent(objLeaveEntry)
        Dim LoginName As String = CStr(Session("EmpName"))
        ' The session name is HTML-encoded before it goes into the HTML body.
        body = body + "<br />To Approve the Leave of <b>" + Server.HtmlEncode(LoginName) + "</b> , login to FenreNor ESS Portal.<br />"
        Dim mailbodycontent As String = body
        Dim sResult As String = ""
        Try
            ' EmailIds is the comma-joined list built in btn_Apply_Click.
            sResult = EssManagement.Sendmail(EmailIds, Subject, mailbodycontent, True, True, False)
        Catch ex As Exception

        End Try
        Return sResult
    End Function

    ''' <summary>
    ''' Builds the body by repeated concatenation onto the function's own return variable, which is
    ''' returned implicitly at End Function.
    ''' </summary>
    Function GenerateMailBodyContent(ByVal objLeaveEntry As FenreNorLibrary.EssEmployee) As String
        GenerateMailBodyContent = ""

        GenerateMailBodyContent = GenerateMailBodyContent + "<table cellpadding='0' cellspacing='0' style='border-right: #CCCCCC thin solid; border-top: #CCCCCC thin solid; border-left: #CCCCCC thin solid; border-bottom: #CCCCCC thin solid;font-family:Verdana; font-size: 13px;'>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<td colspan='2' align='center'  style=' border-bottom: #CCCCCC thin solid; font-family:Verdana; font-size: 15px;background-color: #365167;color: White;'>&nbsp;<b>Leave Application </b>"
        GenerateMailBodyContent = GenerateMailBodyContent + "</td>"
        GenerateMailBodyContent = GenerateMailBodyContent + " </tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + " <tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + " <td align='right' style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid;background-color: #cbe0f4;' ><b>&nbsp;&nbsp;From:&nbsp;&nbsp;</b>"
        GenerateMailBodyContent = GenerateMailBodyContent + " </td>"
        GenerateMailBodyContent = GenerateMailBodyContent + " <td  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"
        GenerateMailBodyContent = GenerateMailBodyContent + "&nbsp;&nbsp;" + Server.HtmlEncode(txt_EmpName.Text)
        GenerateMailBodyContent = GenerateMailBodyContent + "</td></tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + " <td align='right'  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid;background-color: #cbe0f4;' >"
        GenerateMailBodyContent = GenerateMailBodyContent + "<b>&nbsp;&nbsp; Leave Applied:&nbsp;&nbsp;</b> "
        GenerateMailBodyContent = GenerateMailBodyContent + " </td>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<td  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"
        Dim LeaveTypeId As Integer = CInt(objLeaveEntry.LeaveTypeId)

        Dim objMasters As New FenreNorLibrary.Masters
        Dim dsDetails As New DataSet
        objMasters.GetLeaveTypeDetails(CInt(objLeaveEntry.LeaveTypeId), dsDetails)
        ' GetLeaveTypeDetails must return at least one row, since row 0 is read without a count
        ' check; the name, code and entry status are joined into one cell.
        GenerateMailBodyContent = CStr(GenerateMailBodyContent + " &nbsp;&nbsp;" + dsDetails.Tables(0).Rows(0)("LeaveType") + "(" + dsDetails.Tables(0).Rows(0)("LeaveTypeCode") + ")" + "&nbsp;" + objLeaveEntry.Status)
        GenerateMailBodyContent = GenerateMailBodyContent + "</td> </tr>"

        GenerateMailBodyContent = GenerateMailBodyContent + "<tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<td align='right'  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid;background-color: #cbe0f4;' ><b>&nbsp;&nbsp;From Date:&nbsp;&nbsp;</b>"
        GenerateMailBodyContent = GenerateMailBodyContent + " </td>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<td  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"

        ' CDate parses the stored text again and shows it as two-digit day, abbreviated month name
        ' and four-digit year.
        GenerateMailBodyContent = GenerateMailBodyContent + "&nbsp;&nbsp;" + CDate(objLeaveEntry.FromDate).ToString("dd-MMM-yyyy")
        GenerateMailBodyContent = GenerateMailBodyContent + " </td></tr>"

        GenerateMailBodyContent = GenerateMailBodyContent + " <tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<td align='right'  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid;background-color: #cbe0f4;' ><b>&nbsp;&nbsp;To Date:&nbsp;&nbsp;</b>"
        GenerateMailBodyContent = GenerateMailBodyContent + "   </td>"
        GenerateMailBodyContent = GenerateMailBodyContent + "   <td style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"

        GenerateMailBodyContent = GenerateMailBodyContent + " &nbsp;&nbsp;" + CDate(objLeaveEntry.ToDate).ToString("dd-MMM-yyyy")
        GenerateMailBodyContent = GenerateMailBodyContent + "   </td>"
        GenerateMailBodyContent = GenerateMailBodyContent + "  </tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + " <tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<td align='right'  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid;background-color: #cbe0f4;' > <b>&nbsp;&nbsp;Remarks:&nbsp;&nbsp;</b>"
        GenerateMailBodyContent = GenerateMailBodyContent + "   </td>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<td  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"

        ' Remarks come from the textbox, not from the entry object, and are HTML-encoded.
        GenerateMailBodyContent = GenerateMailBodyContent + " &nbsp;&nbsp;" + Server.HtmlEncode(txt_Remarks.Text)
        GenerateMailBodyContent = GenerateMailBodyContent + "   </td>"
        GenerateMailBodyContent = GenerateMailBodyContent + "  </tr>"

        'Leave summary
        GenerateMailBodyContent = GenerateMailBodyContent + " <tr>"
        ' A second section, a nested table with one row per leave type, lists allowance and use.
        GenerateMailBodyContent = GenerateMailBodyContent + "<td colspan='2' align='center'  style=' border-top: #CCCCCC thin solid; border-bottom: #CCCCCC thin solid; background-color: #365167; font-family:Verdana; font-size: 15px;color: White;'> &nbsp;<strong>Leave Summary </strong>"

        GenerateMailBodyContent = GenerateMailBodyContent + "   </td>"
        GenerateMailBodyContent = GenerateMailBodyContent + " </tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + " <tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<td colspan='2'  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid;' >"
        GenerateMailBodyContent = GenerateMailBodyContent + "  <table  cellpadding='0' cellspacing='0' >"
        GenerateMailBodyContent = GenerateMailBodyContent + " <tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<th   style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid;background-color: #cbe0f4;' ' >&nbsp;&nbsp;&nbsp;Leave Type&nbsp;&nbsp;&nbsp;</th>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<th style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid;background-color: #cbe0f4; ' >&nbsp;&nbsp;&nbsp;Allowed Leave&nbsp;&nbsp;&nbsp;</th>"
        GenerateMailBodyContent = GenerateMailBodyContent + "<th style='  border-bottom: #CCCCCC 1px solid;width:360px;background-color: #cbe0f4;' >&nbsp;&nbsp;&nbsp;Leave Taken</th>"

        GenerateMailBodyContent = GenerateMailBodyContent + "</tr>"

        Dim objEsal As New EmployeeManagement
        Dim dsLeaveSumm As New DataSet
        ' The summary covers the current calendar year from the server clock, for the employee on
        ' the entry.
        objEsal.GetEmployeeLeaveSummary(dsLeaveSumm, Now.Year, CInt(objLeaveEntry.EmployeeId))
        ' With no rows, only the header row is written and the nested table is still closed
        ' properly below.
        For i As Integer = 0 To dsLeaveSumm.Tables(0).Rows.Count - 1
            GenerateMailBodyContent = GenerateMailBodyContent + " <tr>"
            GenerateMailBodyContent = GenerateMailBodyContent + "<td style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid;' >&nbsp;&nbsp;" + dsLeaveSumm.Tables(0).Rows(i)("LeaveTypeCode").ToString() + "&nbsp;&nbsp;</td>"
            GenerateMailBodyContent = GenerateMailBodyContent + "<td   style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; ' >&nbsp;&nbsp;" + dsLeaveSumm.Tables(0).Rows(i)("LeavesAllocated").ToString() + "&nbsp;&nbsp;</td>"
            GenerateMailBodyContent = GenerateMailBodyContent + "<td   style='  border-bottom: #CCCCCC 1px solid;width:360px' >&nbsp;&nbsp;" + dsLeaveSumm.Tables(0).Rows(i)("LeavesTaken").ToString() + "&nbsp;&nbsp;</td>"
            GenerateMailBodyContent = GenerateMailBodyContent + "</tr>"
        Next
        ' Closes the nested summary table, then its cell, row and the outer table, in that order.
        GenerateMailBodyContent = GenerateMailBodyContent + "</table>"
        GenerateMailBodyContent = GenerateMailBodyContent + " </td>"
        GenerateMailBodyContent = GenerateMailBodyContent + " </tr>"
        GenerateMailBodyContent = GenerateMailBodyContent + "</table>"

    End Function
#End Region

#End Region

    ''' <summary>
    ''' Has no body; the heads' selection is read only when Apply is clicked.
    ''' </summary>
    Protected Sub lstHeads_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHeads.SelectedIndexChanged

    End Sub
End Class
