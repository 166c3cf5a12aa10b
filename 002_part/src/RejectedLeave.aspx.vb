Imports System.Drawing
Imports System.Web.Configuration
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports FenreNorLibrary
Public Class RejectedLeave
    Inherits System.Web.UI.Page
    Dim strEmpId As String
    Dim strEmpName As String
#Region "Public Properties"
    ' Property to store the filter conditions.
    Protected Property FilterCondition() As String
        Get
            ' Kept in ViewState so that the filter built on the first request is reused by the
            ' paging handlers on postback; returns Nothing if it was never set.
            Return TryCast(ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            ViewState("FilterCondition") = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' On the first load only, builds a SQL fragment of conditions that each begin with " and" so
    ''' they can be chained, then binds the list.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("EmpID") IsNot Nothing Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()
            If Not Page.IsPostBack Then
                FilterCondition = ""
                ' A Normal User sees only their own leaves in grdselfleave. Any other role sees
                ' their company's department in grv_LaeveList, and searchdeptId, when set,
                ' replaces the user's own department.
                If Session("EmpRole").ToString() = "Normal User" Then
                    tblMyProfile.Visible = True
                    tblAllProfile.Visible = False
                    FilterCondition = " and Employees.EmployeeId = '" & strEmpId & "' "
                Else
                    tblMyProfile.Visible = False
                    tblAllProfile.Visible = True
                    If Session("searchdeptId") Is Nothing Then
                        
                        FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    Else
                        FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    End If
                End If
                ' Both dates must be present. If either fails to parse in the invariant culture
                ' after # is removed, the handler exits and no list is bound.
                If Request.QueryString("fdate").ToString() <> "" AndAlso Request.QueryString("Todate").ToString() <> "" Then
                    Dim dteFrom As DateTime
                    Dim dteTo As DateTime
                    If Not DateTime.TryParse(Request.QueryString("fdate").ToString.Replace("#", ""), CultureInfo.InvariantCulture, DateTimeStyles.None, dteFrom) OrElse
                       Not DateTime.TryParse(Request.QueryString("Todate").ToString.Replace("#", ""), CultureInfo.InvariantCulture, DateTimeStyles.None, dteTo) Then
                        Exit Sub
                    End If
                    ' Selects leaves that overlap the range: each one starts no later than the
                    ' range end and ends no earlier than the range start. For a range of days 10
                    ' to 20, a leave from 18 to 25 matches but one from 21 to 25 does not. Dates
                    ' are written as #MM/dd/yyyy HH:mm:ss# literals.
                    FilterCondition = FilterCondition & " and EmployeeLeaves.FromDate <= #" & dteTo.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "# and EmployeeLeaves.ToDate >=  #" & dteFrom.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "# "
                End If
                FilterCondition = FilterCondition & " and EmployeeLeaves.Status = 'Rejected' "
                ' Employee id and name are matched as prefixes with LIKE, and single quotes are
                ' doubled so the value stays inside the string literal.
                If Request.QueryString("EId").ToString() <> "" Then
                    FilterCondition = FilterCondition & " and Employees.EmployeeId LIKE  '" & Request.QueryString("EId").Replace("'", "''") & "%' "
                End If

                If Request.QueryString("EName").ToString() <> "" Then
                    FilterCondition = FilterCondition & " and Employees.EmployeeName LIKE  '" & Request.QueryString("EName").Replace("'", "''") & "%' "
                End If
                BindLeaveList(FilterCondition)
            End If
        Else
            ClientScript.RegisterStartupScript(Me.[GetType](), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
       

    End Sub
    ''' <summary>
    ''' The DataSet goes to the grid for the user's role, and column 2 is hidden after binding. Any
    ''' failure is reported with an alert instead of an error page.
    ''' </summary>
    Sub BindLeaveList(ByVal FilterCondition As String)
        Try

            Dim ds As DataSet = New DataSet()
            Dim objEssManage As EssManagement = New EssManagement()
            objEssManage.GetLeaveList(ds, FilterCondition)
            If Session("EmpRole").ToString() = "Normal User" Then
                grdselfleave.DataSource = ds
                grdselfleave.DataBind()
                grdselfleave.Columns(2).Visible = False

            Else
                grv_LaeveList.DataSource = ds
                grv_LaeveList.DataBind()
                grv_LaeveList.Columns(2).Visible = False
            End If

        Catch
            ClientScript.RegisterStartupScript(Me.[GetType](), "BindError", "<script type='text/javascript'>alert('Unable to load the leave list.');</script>")
        End Try
    End Sub

    ''' <summary>
    ''' Paging rebinds with the filter from ViewState, because Page_Load builds it only on the first
    ''' request.
    ''' </summary>
    Protected Sub grdselfleave_PageIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdselfleave.PageIndexChanging
        grdselfleave.PageIndex = e.NewPageIndex
        BindLeaveList(FilterCondition)
    End Sub
    Protected Sub grv_LaeveList_PageIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs)
        grv_LaeveList.PageIndex = e.NewPageIndex
        BindLeaveList(FilterCondition)
    End Sub

End Class
