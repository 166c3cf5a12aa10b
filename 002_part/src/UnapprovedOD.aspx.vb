Imports System.Data
Imports System.Data.OleDb
Imports System.Web.UI.WebControls


Partial Public Class UnapprovedOD
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' For a "Normal User" the EmpID held here is the only employee filter applied.
    ''' </summary>
    Dim strEmpId As String
    Dim strEmpName As String

    ''' <summary>
    ''' Kept in ViewState so that paging and row commands rebind with the filter built on the first
    ''' load.
    ''' </summary>
    Protected Property FilterCondition() As String
        Get
            Return TryCast(ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            ViewState("FilterCondition") = value
        End Set
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Session("EmpID") Is Nothing Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()

            If Not IsPostBack Then
                FilterCondition = ""
                ' A "Normal User" sees only their own entries in grdselfOD. Any other role sees
                ' the department and company in grvODList.
                If Session("EmpRole").ToString() = "Normal User" Then
                    tblMyODEntries.Visible = True
                    tblAllODEntries.Visible = False
                    FilterCondition = " and Employees.EmployeeId = '" & strEmpId & "' "
                Else
                    tblMyODEntries.Visible = False
                    tblAllODEntries.Visible = True

                    If Session("searchdeptId") Is Nothing Then
                        FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    Else
                        FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    End If
                End If

                ' The query string must carry the fdate, Todate, EId and EName keys, even if they
                ' are empty, because a missing key gives Nothing and ToString throws. Removing "#"
                ' keeps the #...# date literal delimiters intact. The test keeps any entry that
                ' overlaps the range: for a range from the 10th to the 20th, an entry from the 5th
                ' to the 12th passes (5 <= 20 and 12 >= 10), and one from the 21st to the 25th
                ' does not.
                If Not Request.QueryString("fdate").ToString() = "" AndAlso Not Request.QueryString("Todate").ToString() = "" Then
                    FilterCondition = FilterCondition & " and EmployeeOnDutyRecords.FromDate <= #" & Request.QueryString("Todate").ToString().Replace("#", "") & "# and EmployeeOnDutyRecords.ToDate >= #" & Request.QueryString("fdate").ToString().Replace("#", "") & "# "
                End If
                ' Only entries still in "Applied" status are listed, whatever the other filters
                ' are.
                FilterCondition = FilterCondition & " and EmployeeOnDutyRecords.Status = 'Applied' "

                If Not Request.QueryString("EId").ToString() = "" Then
                    ' This is a prefix match. Doubling single quotes keeps the text inside the SQL
                    ' literal, so O'Neil becomes 'O''Neil%'.
                    FilterCondition = FilterCondition & " and Employees.EmployeeId LIKE  '" & Request.QueryString("EId").Replace("'", "''") & "%' "
                End If

                If Not Request.QueryString("EName").ToString() = "" Then
                    FilterCondition = FilterCondition & " and Employees.EmployeeName LIKE  '" & Request.QueryString("EName").Replace("'", "''") & "%' "
                End If

                BindODList(FilterCondition)
            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub

    ''' <summary>
    ''' Binds whichever grid the role shows. Columns 2 and 12 are visible while DataBind runs and
    ''' hidden only afterwards, so their cells hold the entry id and the email that the row command
    ''' handlers read after a postback. Any failure becomes an alert.
    ''' </summary>
    Sub BindODList(ByVal FilterCondition As String)
        Try
            Dim ds As New DataSet
            Dim objEmployee As New FenreNorLibrary.EssManagement
            objEmployee.GetODEntries(ds, FilterCondition)
            If Session("EmpRole").ToString() = "Normal User" Then
                grdselfOD.DataSource = ds
                grdselfOD.DataBind()
                grdselfOD.Columns(2).Visible = False
            Else
                grvODList.Columns(12).Visible = True
                grvODList.DataSource = ds
                grvODList.DataBind()
                grvODList.Columns(2).Visible = False
                grvODList.Columns(12).Visible = False
            End If
        Catch ex As Exception
            Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to load OD entries. Please contact admin.');", True)
        End Try
    End Sub

    Protected Sub grdselfOD_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        grdselfOD.PageIndex = e.NewPageIndex
        BindODList(FilterCondition)
    End Sub

    ''' <summary>
    ''' Page commands are left to PageIndexChanging. CommandArgument is the row index, and cell 2
    ''' holds the entry id.
    ''' </summary>
    Protected Sub grdselfOD_RowCommand(sender As Object, e As GridViewCommandEventArgs)
        If e.CommandName = "Page" Then Exit Sub
        grdselfOD.Columns(2).Visible = True
        Dim objODEntry As New FenreNorLibrary.EssEmployee
        Dim marg As New FenreNorLibrary.EssManagement

        Dim index As Integer = Convert.ToInt32(e.CommandArgument)
        Dim row As GridViewRow = grdselfOD.Rows(index)
        objODEntry.EmployeeODEntryId = row.Cells(2).Text

        If e.CommandName = "Delete" Then
            Dim iresult As Integer = 0
            marg.DeleteEmployeeODEntry(objODEntry, iresult)
            ' An iresult of 0 means success and 1 means failure; any other value shows no alert.
            If iresult = 0 Then
                Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('OD Deleted Successfully.');", True)
            ElseIf iresult = 1 Then
                Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Update. Please contact admin.');", True)
            End If
        End If


        ' A Delete command is not rebound here, because GridView then raises RowDeleting, which
        ' does the rebind.
        If e.CommandName <> "Delete" Then BindODList(FilterCondition)
    End Sub
    ''' <summary>
    ''' GridView raises this for the Delete command after RowCommand. Without a handler it throws
    ''' instead.
    ''' </summary>
    Protected Sub grdselfOD_RowDeleting(sender As Object, e As GridViewDeleteEventArgs)
        BindODList(FilterCondition)
    End Sub

    Protected Sub grvODList_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        grvODList.PageIndex = e.NewPageIndex
        BindODList(FilterCondition)
    End Sub

    ''' <summary>
    ''' Copies the clicked row's cells into an EssEmployee: cell 0 holds the employee id, 3 and 4
    ''' the dates, 5 and 6 the times, 8 the reason and 12 the email. Approve or Reject sets the
    ''' status and saves it, and only a result of 0 sends the email.
    ''' </summary>
    Protected Sub grvODList_RowCommand(sender As Object, e As GridViewCommandEventArgs)
        If e.CommandName = "Page" Then Exit Sub
        grvODList.Columns(2).Visible = True
        grvODList.Columns(12).Visible = True
        Dim objODEntry As New FenreNorLibrary.EssEmployee
        Dim marg As New FenreNorLibrary.EssManagement
        Dim iresult As Integer = 0
        ' EmployeeName here is the approver's own name from session. The email shows it in its
        ' "<status> By" row.
        objODEntry.EmployeeName = Session("EmpName").ToString()
        Dim index As Integer = Convert.ToInt32(e.CommandArgument)
        Dim row As GridViewRow = grvODList.Rows(index)
        objODEntry.EmployeeODEntryId = row.Cells(2).Text
        objODEntry.EMail = row.Cells(12).Text
        objODEntry.FromDate = row.Cells(3).Text
        objODEntry.ToDate = row.Cells(4).Text
        ' The date and time text are joined so that GenerateTemplates can convert the result to a
        ' Date.
        objODEntry.Intime = objODEntry.FromDate & " " & row.Cells(5).Text
        objODEntry.OutTime = objODEntry.ToDate & " " & row.Cells(6).Text
        objODEntry.Reason = row.Cells(8).Text
        objODEntry.EmployeeId = row.Cells(0).Text
        If e.CommandName = "Approve" Then
            objODEntry.Status = "Approved"
            marg.UpdateEmployeeODEntry(objODEntry, iresult)
            If iresult = 0 Then
                SendMailToEmployee(objODEntry, objODEntry.Status)
                Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('OD Approved Successfully.');", True)
            ElseIf iresult = 1 Then
                Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Approve. Please contact admin.');", True)
            End If
        ElseIf e.CommandName = "Reject" Then
            objODEntry.Status = "Rejected"
            marg.UpdateEmployeeODEntry(objODEntry, iresult)
            If iresult = 0 Then
                SendMailToEmployee(objODEntry, objODEntry.Status)
                Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('OD Rejected Successfully.');", True)
            ElseIf iresult = 1 Then
                Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Reject. Please contact admin.');", True)
            End If
        End If
        ' Reached for every command except Page, including unknown names, so column 12 is hidden
        ' again and the grid is refreshed.
        grvODList.Columns(12).Visible = False
        BindODList(FilterCondition)
    End Sub


    ''' <summary>
    ''' The subject carries the status, for example "Your OD request has been Approved". Exceptions
    ''' from Sendmail are swallowed, and an empty string is returned then. GenerateTemplates runs
    ''' outside the Try, so its errors reach the caller.
    ''' </summary>
    Public Function SendMailToEmployee(ByVal objODEntry As FenreNorLibrary.EssEmployee, ByVal ApprovalStatus As String) As String
        Dim strresult As String = ""
        Dim strFromTime As String = objODEntry.Intime
        Dim strToTime As String = objODEntry.OutTime

        Dim subject As String = "Your OD request has been " & ApprovalStatus
        Dim body As String = GenerateTemplates(objODEntry, ApprovalStatus)
        Dim message As String = body

        Dim _retmessage As String = ""

        Try
            _retmessage = FenreNorLibrary.EssManagement.Sendmail(objODEntry.EMail, subject, message, True, True, False)
        Catch ex As Exception
        End Try

        Return _retmessage
    End Function

    ''' <summary>
    ''' Builds the HTML email table. Its rows hold the employee id as a header, the status, the from
    ''' and to dates with the reason, the status with the approver's name, and an empty footer band.
    ''' </summary>
    Public Function GenerateTemplates(ByVal objODEntry As FenreNorLibrary.EssEmployee, ByVal ODStatus As String) As String
        Dim strResult As String = ""
        strResult = strResult & "<table cellspacing='0' cellpadding='0' style='border-left: #999999 thin solid; border-right: #999999 thin solid; '>"
        strResult = strResult & "<tr style='background-color:#80C0FF;'>"
        strResult = strResult & "<td colspan='3' align='center' style='height: 26px'>" & _
               "&nbsp; <strong>" & objODEntry.EmployeeId & "</strong></td>"
        strResult = strResult & "</tr>"
        strResult = strResult & "<tr>"
        strResult = strResult & "<td style='font-family: Verdana;font-size: 11px;color: #000000;	" & _
               " height: 26px;'><b>ON DUTY&nbsp;</b>" & "OD&nbsp;" & "&nbsp;</td>"


        strResult = strResult & "<td colspan='2' style='font-family: Verdana;font-size: 11px;color: #000000;	" & _
               "" & " height: 26px;'><b>ODStatus:&nbsp;</b>" & ODStatus & "&nbsp;&nbsp;</td>"
        strResult = strResult & "</tr>"
        strResult = strResult & "<tr>"
        ' CType parses Intime with the current culture and drops the time, so only "dd-MMM-yyyy"
        ' is shown. Text that cannot be parsed throws InvalidCastException.
        strResult = strResult & "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'><b>From Date:&nbsp;</b>" & CType(objODEntry.Intime, Date).ToString("dd-MMM-yyyy") & "&nbsp;&nbsp;</td>"

        strResult = strResult & "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'><b>To Date:&nbsp;</b>" & CType(objODEntry.OutTime, Date).ToString("dd-MMM-yyyy") & "&nbsp;&nbsp;</td>"

        strResult = strResult & "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'><b>OD Applied:&nbsp;</b>" & objODEntry.Reason & "</td>"
        strResult = strResult & "</tr>"

        strResult = strResult & "<tr>"

        ' The status word forms the label, for example "Rejected By".
        strResult = strResult & "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'><b>" & ODStatus & " By</b></td>"
        strResult = strResult & "<td style='font-family: Verdana;font-size: 11px;color: #000000;	height: 26px;'>" & objODEntry.EmployeeName & "&nbsp;&nbsp;</td>"
        strResult = strResult & "</tr>"
        strResult = strResult & "<tr style='background-color:#80C0FF;'>"
        strResult = strResult & "<td colspan='3' align='center' style='height: 26px'>" & _
                   "&nbsp; </td></tr>"

        strResult = strResult & "</table>"
        Return strResult
    End Function

End Class
