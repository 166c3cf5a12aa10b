Imports FenreNorLibrary
Imports System
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Data

''' <summary>
''' Lists leave requests still in 'Applied' status. A "Normal User" sees only their own requests in
''' grdselfleave and can delete them; any other role sees a department's requests in grv_LaeveList
''' and can approve or reject them, which also emails the employee.
''' </summary>
Public Class UnapprovedLeave
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Both fields are refilled from session on every request that has an EmpID. Unlike
    ''' FilterCondition, they are not kept across postbacks.
    ''' </summary>
    Dim strEmpId As String
    Dim strEmpName As String
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    'New code added to access custom properites added to global.asax for easy usage 
    Protected ReadOnly Property [ApplicationInstance]() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

    'Grid Filter Condition For Other Grids
    Protected Property FilterCondition() As String
        Get
            ' The filter is kept in ViewState so that later postbacks (paging, row commands,
            ' delete) rebind with the filter built on the first load. TryCast yields Nothing if
            ' the key was never set.
            Return TryCast(Me.ViewState("FilterCondition"), String)
        End Get
        Set(ByVal Value As String)
            Me.ViewState("FilterCondition") = Value
        End Set
    End Property

    ''' <summary>
    ''' Without EmpID in session, the only action is a script that sends the parent window to
    ''' Default.aspx. Otherwise the filter is built and the grid bound only on the first load;
    ''' postbacks leave binding to the grid event handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not Session("EmpID") Is Nothing) Then
            strEmpId = Session("EmpID").ToString()
            ' EmpName and EmpRole are expected in session whenever EmpID is, because ToString is
            ' called on them without a check.
            strEmpName = Session("EmpName").ToString()
            If (Not IsPostBack) Then
                ' Every clause begins with " and ", so the finished string can be appended after
                ' an existing condition in the query that GetLeaveList runs.
                FilterCondition = ""
                ' The role must equal "Normal User" exactly. Any other value shows the
                ' all-employees table and filters by department and company instead of by
                ' employee.
                If (Session("EmpRole").ToString() = "Normal User") Then
                    tblMyProfile.Visible = True
                    tblAllProfile.Visible = False
                    FilterCondition = " and Employees.EmployeeId = '" & strEmpId & "' "
                Else
                    tblMyProfile.Visible = False
                    tblAllProfile.Visible = True
                    ' A searchdeptId in session takes priority over the user's own DepartmentId.
                    ' For example, DepartmentId 4 and CompanyId 2 give " and
                    ' Employees.DepartmentId = 4 and Companies.CompanyId = 2 ".
                    If Session("searchdeptId") Is Nothing Then
                        FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    Else
                        FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    End If
                End If

                ' The fdate, Todate, EId and EName query parameters must all be present, even if
                ' empty, because ToString is called on each. The date clause is added only when
                ' both dates are given. It keeps leaves that overlap the range: a leave from the
                ' 5th to the 10th with a range of the 8th to the 20th passes, since 5 <= 20 and 10
                ' >= 8. Values sit between '#' delimiters, so '#' and quotes are removed from them
                ' first.
                If (Not Request.QueryString("fdate").ToString() = "") Then
                    If (Not Request.QueryString("Todate").ToString() = "") Then
                        FilterCondition = FilterCondition & " and EmployeeLeaves.FromDate <= #" & Request.QueryString("Todate").ToString().Replace("#", "").Replace("'", "") & "# and EmployeeLeaves.ToDate >=  #" & Request.QueryString("fdate").ToString().Replace("#", "").Replace("'", "") & "# "
                    End If
                End If
                ' Only requests still awaiting a decision are listed. Approve and Reject change
                ' the status, so those rows drop out on the next bind.
                FilterCondition = FilterCondition & " and EmployeeLeaves.Status = 'Applied' "

                ' This is a prefix match with quotes doubled so the value stays inside the
                ' literal. For example, "E1" becomes LIKE 'E1%'.
                If (Not Request.QueryString("EId").ToString() = "") Then
                    FilterCondition = FilterCondition & " and Employees.EmployeeId LIKE  '" & Request.QueryString("EId").Replace("'", "''") & "%' "
                End If

                If (Not Request.QueryString("EName").ToString() = "") Then
                    FilterCondition = FilterCondition & " and Employees.EmployeeName LIKE  '" & Request.QueryString("EName").Replace("'", "''") & "%' "
                End If


                BindLeaveList(FilterCondition)
            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType, "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub

    ''' <summary>
    ''' GetLeaveList fills the DataSet for the given filter, and the result is bound to whichever
    ''' grid the role uses. Any exception leaves the grid unbound and shows an alert instead.
    ''' </summary>
    Public Sub BindLeaveList(ByVal FilterCondition As String)
        Try
            Dim dsleaveList As New DataSet
            Dim objLeaveMgr As New EssManagement

            objLeaveMgr.GetLeaveList(dsleaveList, FilterCondition)

            If Session("EmpRole").ToString() = "Normal User" Then
                grdselfleave.DataSource = dsleaveList
                grdselfleave.DataBind()

                ' These columns hold the leave id (2), leave type id (7) and employee id (8) that
                ' grdselfleave_RowCommand reads. They are hidden only after DataBind.
                grdselfleave.Columns(2).Visible = False
                grdselfleave.Columns(7).Visible = False
                grdselfleave.Columns(8).Visible = False
            Else
                ' Columns 12 to 14 are made visible during DataBind and hidden straight after. The
                ' Approve and Reject handlers later read email and reason text from cells 12 and
                ' 14.
                grv_LaeveList.Columns(12).Visible = True
                grv_LaeveList.Columns(13).Visible = True
                grv_LaeveList.Columns(14).Visible = True
                grv_LaeveList.DataSource = dsleaveList
                grv_LaeveList.DataBind()

                grv_LaeveList.Columns(2).Visible = False
                grv_LaeveList.Columns(3).Visible = False
                grv_LaeveList.Columns(11).Visible = False
                grv_LaeveList.Columns(12).Visible = False
                grv_LaeveList.Columns(13).Visible = False
                grv_LaeveList.Columns(14).Visible = False
            End If
        Catch
            ClientScript.RegisterStartupScript(Me.[GetType](), "BindError", "<script type='text/javascript'>alert('Unable to load the leave list.');</script>")
        End Try
    End Sub

    ''' <summary>
    ''' Paging sets the new index and then rebinds with the stored filter, because the grid holds
    ''' only the current page's rows.
    ''' </summary>
    Protected Sub grdselfleave_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdselfleave.PageIndexChanging
        grdselfleave.PageIndex = e.NewPageIndex
        BindLeaveList(FilterCondition)
    End Sub

    Protected Sub grv_LaeveList_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        grv_LaeveList.PageIndex = e.NewPageIndex
        BindLeaveList(FilterCondition)
    End Sub

    ''' <summary>
    ''' Page commands are skipped here because the PageIndexChanging handler already deals with
    ''' them. CommandArgument is taken as an index into Rows, which holds only the rows of the
    ''' current page.
    ''' </summary>
    Protected Sub grdselfleave_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs)
        If e.CommandName = "Page" Then Exit Sub
        ' The hidden id columns are shown again before their cells are read into the entity.
        grdselfleave.Columns(2).Visible = True
        grdselfleave.Columns(8).Visible = True
        grdselfleave.Columns(7).Visible = True

        Dim objEntity As New EssEmployee
        Dim objManageEmp As New EssManagement
        Dim index As Integer = Convert.ToInt32(e.CommandArgument)
        Dim selectedRow As GridViewRow = grdselfleave.Rows(index)
        objEntity.EmployeeLeaveId = selectedRow.Cells(2).Text
        objEntity.EmployeeId = selectedRow.Cells(8).Text
        objEntity.Duration = selectedRow.Cells(4).Text
        objEntity.LeaveTypeId = selectedRow.Cells(7).Text

        If e.CommandName = "Delete" Then
            Dim intReturn As Integer = 0
            objManageEmp.DeleteEmployeeLeaves(objEntity, intReturn)
            ' DeleteEmployeeLeaves reports 0 for success and 1 for failure. Any other value shows
            ' no message.
            If intReturn = 0 Then
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Leave Deleted Successfully.');", True)
            ElseIf intReturn = 1 Then
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Update. Please contact admin.');", True)
            End If
        End If

        ' A "Delete" command makes GridView raise RowDeleting after RowCommand, and
        ' grdselfleave_RowDeleting rebinds then. Skipping the rebind here keeps the grid from
        ' being bound twice.
        If e.CommandName <> "Delete" Then BindLeaveList(FilterCondition)
    End Sub

    Protected Sub grdselfleave_RowDeleting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewDeleteEventArgs)
        BindLeaveList(FilterCondition)
    End Sub


    ''' <summary>
    ''' Builds the HTML mail body as a three-column table. The banner shows the employee id; the
    ''' middle rows show leave type, status, dates and duration; a final row reads "&lt;status&gt;
    ''' By" followed by EmployeeName. The row commands set EmployeeName to the approver's session
    ''' name, so that row names the approver.
    ''' </summary>
    Public Function GenerateTemplates(ByVal objLeaveEntry As EssEmployee, ByVal LeaveStatus As String) As String
        Dim strHtml As String = ""

        strHtml += "<table cellspacing='0' cellpadding='0' style='border-left: #999999 thin solid; border-right: #999999 thin solid; '>"
        strHtml += "<tr style='background-color:#80C0FF;'>"
        strHtml += "<td colspan='3' align='center' style='height: 26px'>"
        strHtml += "&nbsp; <strong>" & objLeaveEntry.EmployeeId & "</strong></td>"
        strHtml += "</tr>"
        strHtml += "<tr>"
        strHtml += "<td style='font-family: Verdana;font-size: 11px;color: #000000;	 height: 26px;'><b>Leave Type:&nbsp;</b>" & _
                                                     objLeaveEntry.Leavevalue & "&nbsp;&nbsp;</td>"
        strHtml += "<td style='font-family: Verdana;font-size: 11px;color: #000000;	 height: 26px;'><b>LeaveStatus:&nbsp;</b>" & _
                                                    LeaveStatus & "&nbsp;&nbsp;</td>"
        strHtml += "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'><b>Leave Duration:&nbsp;</b>" & _
                                                    objLeaveEntry.AttendanceDate & "&nbsp;&nbsp;</td>"
        strHtml += "</tr>"
        strHtml += "<tr>"
        ' CDate parses the grid cell text using the current culture and throws if the text is not
        ' a date. A cell reading "2/3/2024" would print as 02-Feb-2024 or 03-Mar-2024 depending on
        ' that culture.
        strHtml += "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'><b>From Date:&nbsp;</b>" & _
                                                    CDate(objLeaveEntry.FromDate).ToString("dd-MMM-yyyy") & "&nbsp;&nbsp;</td>"
        strHtml += "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'><b>To Date:&nbsp;</b>" & _
                                                    CDate(objLeaveEntry.ToDate).ToString("dd-MMM-yyyy") & "&nbsp;&nbsp;</td>"
        strHtml += "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'><b>Leave Duration:&nbsp;</b>" & _
                                                     objLeaveEntry.Duration & "</td>"
        strHtml += "</tr>"
        strHtml += "<tr>"
        strHtml += "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'><b>" & LeaveStatus & " By</b></td>"
        strHtml += "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'>" & _
                                                      objLeaveEntry.EmployeeName & "&nbsp;&nbsp;</td>"
        strHtml += "</tr>"
        strHtml += "<tr style='background-color:#80C0FF;'>"
        strHtml += "<td colspan='3' align='center' style='height: 26px'>&nbsp; </td></tr>"
        strHtml += "</table>"

        Return strHtml
    End Function
    ''' <summary>
    ''' The subject and body both carry the status, so "Rejected" gives the subject "Your leave
    ''' request has been Rejected" and a "Rejected By" row. The mail goes to the EMail taken from
    ''' the grid row.
    ''' </summary>
    Public Function SendMailToEmployee(ByVal objLeaveEntry As EssEmployee, ByVal ApprovalStatus As String) As String
        Dim strText As String = ""

        Dim strFrmDate As String = objLeaveEntry.FromDate
        Dim strToDate As String = objLeaveEntry.ToDate

        Dim strSubject As String = "Your leave request has been " & ApprovalStatus
        Dim strBody As String = GenerateTemplates(objLeaveEntry, ApprovalStatus)

        Dim strmsgBody As String = strBody
        Dim strRetVal As String = ""
        Try
            ' Any exception from Sendmail is swallowed, so the method then returns an empty
            ' string. The row-command callers ignore the return value either way.
            strRetVal = EssManagement.Sendmail(objLeaveEntry.EMail, strSubject, strmsgBody, True, True, False)
        Catch ex As Exception
        End Try

        Return strRetVal
    End Function
    ''' <summary>
    ''' Approve and Reject fill the entity identically and differ only in the status and messages.
    ''' Any other command name just rebinds.
    ''' </summary>
    Protected Sub grv_LaeveList_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs)
        ' Column 2 (leave id) and columns 12 to 14 are shown before their cells are read. Columns
        ' 12 to 14 are hidden again before the final rebind.
        grv_LaeveList.Columns(2).Visible = True
        grv_LaeveList.Columns(12).Visible = True
        grv_LaeveList.Columns(13).Visible = True
        grv_LaeveList.Columns(14).Visible = True
        Dim objEntity As New EssEmployee
        Dim objManageEmp As New EssManagement
        Dim intReturn As Integer = 0

        If e.CommandName = "Approve" Then
            ' EmployeeName is set to the approver's name rather than the employee's.
            ' GenerateTemplates prints it after "<status> By".
            objEntity.EmployeeName = Session("EmpName").ToString()
            Dim index As Integer = Convert.ToInt32(e.CommandArgument)
            Dim selectedRow As GridViewRow = grv_LaeveList.Rows(index)
            ' The cell map is: 0 employee id, 2 leave id, 3 leave type id, 4 leave type text, 5
            ' from date, 6 to date, 7 duration, 12 email, 14 reason.
            objEntity.EmployeeLeaveId = selectedRow.Cells(2).Text
            objEntity.EmployeeId = selectedRow.Cells(0).Text
            objEntity.Duration = selectedRow.Cells(7).Text
            objEntity.LeaveTypeId = selectedRow.Cells(3).Text
            objEntity.FromDate = selectedRow.Cells(5).Text
            objEntity.ToDate = selectedRow.Cells(6).Text
            objEntity.EMail = selectedRow.Cells(12).Text
            objEntity.Leavevalue = selectedRow.Cells(4).Text
            objEntity.Reason = selectedRow.Cells(14).Text
            objEntity.Status = "Approved"
            objManageEmp.UpdateEmployeeLeaves(objEntity, intReturn) ' intReturn = 0 update success
            ' The mail is sent only after the update reports 0, so a failed update never tells the
            ' employee the leave was decided.
            If intReturn = 0 Then
                SendMailToEmployee(objEntity, objEntity.Status)
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Leave Approved Successfully.');", True)
            ElseIf intReturn = 1 Then
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Approve. Please contact admin.');", True)
            End If

        ElseIf e.CommandName = "Reject" Then
            objEntity.EmployeeName = Session("EmpName").ToString()
            Dim index As Integer = Convert.ToInt32(e.CommandArgument)
            Dim selectedRow As GridViewRow = grv_LaeveList.Rows(index)
            objEntity.EmployeeLeaveId = selectedRow.Cells(2).Text
            objEntity.EmployeeId = selectedRow.Cells(0).Text
            objEntity.Duration = selectedRow.Cells(7).Text
            objEntity.LeaveTypeId = selectedRow.Cells(3).Text
            objEntity.FromDate = selectedRow.Cells(5).Text
            objEntity.ToDate = selectedRow.Cells(6).Text
            objEntity.EMail = selectedRow.Cells(12).Text
            objEntity.Leavevalue = selectedRow.Cells(4).Text
            objEntity.Reason = selectedRow.Cells(14).Text
            objEntity.Status = "Rejected"
            objManageEmp.UpdateEmployeeLeaves(objEntity, intReturn) ' intReturn = 0 update success
            If intReturn = 0 Then
                SendMailToEmployee(objEntity, objEntity.Status)
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Leave Rejected Successfully.');", True)
            ElseIf intReturn = 1 Then
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Reject. Please contact admin.');", True)
            End If
        End If
        grv_LaeveList.Columns(12).Visible = False
        grv_LaeveList.Columns(13).Visible = False
        grv_LaeveList.Columns(14).Visible = False
        ' The row just approved or rejected no longer has status 'Applied', so this rebind removes
        ' it from the list.
        BindLeaveList(FilterCondition)
    End Sub

    Protected Sub btnRej_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
