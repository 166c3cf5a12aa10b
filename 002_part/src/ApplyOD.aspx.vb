' Handles an employee's OD application. The employee picks a date range, a begin and end time, and
' one or more department-head email addresses; the page saves the entry and then emails the
' selected heads. Page_Load checks the session and, on the first request only, fills the time
' dropdowns, the heads list and the employee fields. btn_Apply_Click validates the input in
' stages, fills an EssEmployee and calls AddODEntry. On success it sends mail whose body
' GenerateMailBodyContent reads straight from the form controls. The page relies on the session
' keys EmpID, EmpName, DepartmentId and ID.
Imports Microsoft.VisualBasic
Imports System.Data
Imports FenreNorLibrary
Imports System.Net.Mail


Partial Public Class ApplyOD
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Both fields are refilled from the session on every request, but only the first, non-postback
    ''' load copies them into the textboxes.
    ''' </summary>
    Dim strEmpId As String
    Dim strEmpName As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without EmpID in the session, nothing is loaded and a startup script sends the parent
        ' window back to ../Default.aspx.
        If Session("EmpID") IsNot Nothing Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()
            ' The lists are filled only on the first request, so postbacks keep their items and
            ' the user's selections through view state; refilling them would drop what the user
            ' picked.
            If Not IsPostBack Then
                LoadTime()
                LoadDepartmentHeadsEmails()
                txt_EmpCode.Text = strEmpId
                txt_EmpName.Text = strEmpName
            End If
        Else
            Dim CloseWin As String = "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>"
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", CloseWin)
        End If
    End Sub

    ''' <summary>
    ''' Binds the heads of the session's department, using the Email column as both text and value,
    ''' so btn_Apply_Click collects addresses from Value. When no rows come back, the list stays
    ''' empty and every Apply stops at the head-selection alert.
    ''' </summary>
    Public Sub LoadDepartmentHeadsEmails()
        'add items into listbox 
        Dim objEmp As New EssManagement
        Dim ds As New DataSet

        objEmp.GetDepartmentHeads(CInt(Session("DepartmentId")), ds)
        If ds.Tables(0).Rows.Count > 0 Then
            lstHeads.DataSource = ds.Tables(0)
            lstHeads.DataTextField = "Email"
            lstHeads.DataValueField = "Email"
            lstHeads.DataBind()
        End If
    End Sub

    Protected Sub btn_Apply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Apply.Click
        Dim objODEntry As New EssEmployee
        Dim objEss As New EssManagement
        Dim DateFrom, DateTo As DateTime
        Dim validDates As Boolean = True
        ' Each date is parsed only when it has text. The results are combined with AndAlso after
        ' TryParse has run, so a failure on either date leaves validDates False. Empty fields are
        ' handled by the next check.
        If txt_FromDate.Text <> "" Then
            validDates = DateTime.TryParse(txt_FromDate.Text, DateFrom)
        End If
        If txt_ToDate.Text <> "" Then
            validDates = DateTime.TryParse(txt_ToDate.Text, DateTo) AndAlso validDates
        End If

        If txt_FromDate.Text = "" Or txt_ToDate.Text = "" Then
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Select Fromdate and Todate .');", True)
            Exit Sub
        Else
            ' A reversed range is rejected, for example From 10-Jan and To 09-Jan; a range that
            ' starts and ends on the same day passes.
            If Not validDates OrElse DateFrom > DateTo Then
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Select Fromdate and Todate Correctly.');", True)
                Exit Sub
            End If
        End If

        Dim Emails As String = ""
        ' Joins the selected addresses, for example "a@x" and "b@y" into "a@x,b@y,". TrimEnd below
        ' then removes the trailing comma.
        For i As Integer = 0 To lstHeads.Items.Count - 1
            If lstHeads.Items(i).Selected Then
                Emails += lstHeads.Items(i).Value + ","
            End If
        Next
        If Emails = "" Then
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "Alert", "alert('Select Department head mail id.');", True)
            lstHeads.Focus()
            Exit Sub
        End If
        Emails = Emails.TrimEnd(","c)

        ' The dropdown values are unpadded numbers, so "9" and "5" give "9:5", which
        ' TimeSpan.Parse reads as 09:05.
        Dim Br1 As String = drpBeginHR.SelectedValue.ToString() + ":" + drpBeginMin.SelectedValue.ToString()
        Dim Tspan1 As TimeSpan = TimeSpan.Parse(Br1)

        Dim End1 As String = drpEndHR.SelectedValue.ToString() + ":" + drpEndMin.SelectedValue.ToString()
        Dim Tspan2 As TimeSpan = TimeSpan.Parse(End1)

        ' Only times of day are compared, not dates, so a multi-day range still needs an end time
        ' later than its begin time. For example, 9:30 to 17:15 gives 465 minutes, so Res is
        ' "465".
        Dim dur As TimeSpan = Tspan2 - Tspan1
        Dim Res As String = Convert.ToString(dur.TotalMinutes)

        ' A span of zero or fewer minutes is rejected, so the end time must be after the begin
        ' time.
        If dur.TotalMinutes <= 0 Then
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Select Begin Time and End Time Correctly .');", True)
            Exit Sub
        End If

        ' Duration is stored as a count of minutes in text. FromDate and ToDate use
        ' DateTime.ToString, while Intime and OutTime join the raw date text with unpadded
        ' "H:m:00", such as the date text followed by " 9:5:00".
        objODEntry.Duration = Res
        ' The employee id saved here comes from the session key ID, not the EmpID used for
        ' display.
        objODEntry.EmployeeId = Session("ID").ToString()
        objODEntry.FromDate = DateFrom.ToString()
        objODEntry.ToDate = DateTo.ToString()
        objODEntry.Intime = txt_FromDate.Text + " " + drpBeginHR.SelectedValue.ToString() + ":" + drpBeginMin.SelectedValue.ToString() + ":00"
        objODEntry.OutTime = txt_ToDate.Text + " " + drpEndHR.SelectedValue.ToString() + ":" + drpEndMin.SelectedValue.ToString() + ":00"
        objODEntry.Reason = txtReason.Text
        objODEntry.Status = "Applied"
        objODEntry.Remarks = txtRemarks.Text

        ' A Result of 0 counts as success and 1 as failure; any other value shows no message.
        Dim Result As Integer = 0
        objEss.AddODEntry(objODEntry, Result)
        If Result = 0 Then
            ' The success alert is registered before the mail is sent, and mail errors are
            ' swallowed inside SendMailToDepartmentHead, so the alert appears whether or not the
            ' mail goes out.
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Added Successfully.');", True)


            '****************Sending Email Notification***********************

            SendMailToDepartmentHead(objODEntry, Emails)

            '******************************************************************
            txt_FromDate.Text = ""
            ' The date fields are cleared only after the mail is built, because
            ' GenerateMailBodyContent applies CDate to txt_FromDate and txt_ToDate, and it would
            ' throw on empty text.
            cal_FromDate.SelectedDate = New DateTime
            txt_ToDate.Text = ""
            cal_ToDate.SelectedDate = New DateTime
        ElseIf Result = 1 Then
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Add. Please contact admin.');", True)
        End If


    End Sub

    ''' <summary>
    ''' The subject uses the Intime and OutTime strings, and the body is the table plus an approval
    ''' line with the HTML-encoded session name. Returns Sendmail's result, or "" when it throws;
    ''' btn_Apply_Click ignores the return value.
    ''' </summary>
    Public Function SendMailToDepartmentHead(ByVal objODEntry As EssEmployee, ByVal EmailIds As String) As String
        Dim body As String = ""
        Dim BegintimeStr As String = objODEntry.Intime
        Dim EndtimeStr As String = objODEntry.OutTime
        Dim Subject As String = "OD Applied By Employee '" + txt_EmpName.Text + "' " + "from " + BegintimeStr + " To " + EndtimeStr
        body = GenerateMailBodyContent(objODEntry)

        'Message to approve/deny OD by HOD
        Dim EmpName As String = CStr(Session("EmpName"))
        body += "<br />To Approve the OD of <b>" + Server.HtmlEncode(EmpName) + "</b> , login to FenreNor ESS Portal.<br />"
        Dim Emails As String = EmailIds
        Dim res As String = ""
        Try
            res = EssManagement.Sendmail(Emails, Subject, body, True, True, False)

        Catch ex As Exception
        End Try
        Return res

    End Function

    ''' <summary>
    ''' Builds the HTML rows from the current control values rather than from objODEntry's
    ''' properties. The employee name and remarks are HTML-encoded, the dates are reformatted as
    ''' dd-MMM-yyyy, and the times as hh:mm tt.
    ''' </summary>
    Public Function GenerateMailBodyContent(ByVal objODEntry As EssEmployee) As String
        Dim MailBody As String = ""
        MailBody += "<table cellpadding='0' cellspacing='0' style='border-right: #CCCCCC thin solid; border-top: #CCCCCC thin solid; border-left: #CCCCCC thin solid; border-bottom: #CCCCCC thin solid;font-family:Verdana; font-size: 13px;'>"
        MailBody += "<tr>"
        MailBody += "<td colspan='2' align='center'  style=' border-bottom: #CCCCCC thin solid; background-color: #365167;color: White;'>&nbsp;<b>OD Application </b>"
        MailBody += "</td>"
        MailBody += " </tr>"

        MailBody += " <tr>"
        MailBody += " <td align='right' style='border-right: #CCCCCC 1px solid;background-color: #cbe0f4;  border-bottom: #CCCCCC 1px solid;' ><b>&nbsp;&nbsp;From:&nbsp;&nbsp;</b>"
        MailBody += " </td>"

        MailBody += " <td  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"
        MailBody += "&nbsp;&nbsp;" + Server.HtmlEncode(txt_EmpName.Text)
        MailBody += "</td></tr>"

        MailBody += "<tr>"
        MailBody += "<td align='right'  style='border-right: #CCCCCC 1px solid;background-color: #cbe0f4;  border-bottom: #CCCCCC 1px solid;' ><b>&nbsp;&nbsp;From Date:&nbsp;&nbsp;</b>"
        MailBody += " </td>"

        MailBody += "<td  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"
        ' CDate parses with the same current culture that DateTime.TryParse used in
        ' btn_Apply_Click, so text that passed validation converts here.
        MailBody += "&nbsp;&nbsp;" + CDate(txt_FromDate.Text).ToString("dd-MMM-yyyy")
        MailBody += " </td></tr>"

        MailBody += " <tr>"
        MailBody += "<td align='right'  style='border-right: #CCCCCC 1px solid;background-color: #cbe0f4;  border-bottom: #CCCCCC 1px solid;' ><b>&nbsp;&nbsp;To Date:&nbsp;&nbsp;</b>"
        MailBody += "   </td>"
        MailBody += "   <td style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"
        MailBody += " &nbsp;&nbsp;" + CDate(txt_ToDate.Text).ToString("dd-MMM-yyyy")
        MailBody += "   </td>"
        MailBody += "  </tr>"

        MailBody += " <tr>"
        MailBody += "<td align='right'  style='border-right: #CCCCCC 1px solid;background-color: #cbe0f4;  border-bottom: #CCCCCC 1px solid;' > <b>&nbsp;&nbsp;Begin Time:&nbsp;&nbsp;</b>"
        MailBody += "   </td>"
        MailBody += "<td  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"
        ' The unpadded "H:m" string becomes a 12-hour time, for example "14:5" is shown as "02:05
        ' PM".
        MailBody += " &nbsp;&nbsp;" + CDate((drpBeginHR.SelectedValue + ":" + drpBeginMin.SelectedValue)).ToString("hh:mm tt")
        MailBody += "   </td>"
        MailBody += "  </tr>"

        MailBody += " <tr>"
        MailBody += "<td align='right'  style='border-right: #CCCCCC 1px solid;background-color: #cbe0f4;  border-bottom: #CCCCCC 1px solid;' > <b>&nbsp;&nbsp;End Time:&nbsp;&nbsp;</b>"
        MailBody += "   </td>"
        MailBody += "<td  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"
        MailBody += " &nbsp;&nbsp;" + CDate((drpEndHR.SelectedValue + ":" + drpEndMin.SelectedValue)).ToString("hh:mm tt")
        MailBody += "   </td>"
        MailBody += "  </tr>"


        MailBody += " <tr>"
        MailBody += "<td align='right'  style='border-right: #CCCCCC 1px solid;background-color: #cbe0f4;  border-bottom: #CCCCCC 1px solid;' > <b>&nbsp;&nbsp;Remarks:&nbsp;&nbsp;</b>"
        MailBody += "   </td>"
        MailBody += "<td  style='border-right: #CCCCCC 1px solid;  border-bottom: #CCCCCC 1px solid; width: 464px;' >"
        MailBody += " &nbsp;&nbsp;" + Server.HtmlEncode(txtRemarks.Text)
        MailBody += "   </td>"
        MailBody += "  </tr>"

        MailBody += "</table>"
        MailBody += " </td>"
        MailBody += " </tr>"
        MailBody += "</table>"

        Return MailBody

    End Function

    ''' <summary>
    ''' Clears the four dropdowns first so a repeated call cannot duplicate items, then adds hours 0
    ''' to 23 and minutes 0 to 59 as unpadded text.
    ''' </summary>
    Private Sub LoadTime()

        drpBeginHR.Items.Clear()
        drpBeginMin.Items.Clear()
        drpEndHR.Items.Clear()
        drpEndMin.Items.Clear()

        For i As Integer = 0 To 23
            drpBeginHR.Items.Add(i.ToString)
            drpEndHR.Items.Add(i.ToString)
        Next
        For i As Integer = 0 To 59
            drpBeginMin.Items.Add(i.ToString)
            drpEndMin.Items.Add(i.ToString)
        Next


    End Sub

End Class
