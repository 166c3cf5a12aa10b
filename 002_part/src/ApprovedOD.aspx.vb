Imports System
Imports System.Data
Imports Microsoft.VisualBasic

Imports FenreNorLibrary

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' Lists approved on-duty entries, restricted by the session's role: normal users see only their
''' own records, and other roles see their department and company. On the first request, Page_Load
''' builds a string of " and ..." clauses from session values and query-string parameters and keeps
''' it in view state. BindODList passes that string to EssManagement.GetODEntries and binds the
''' result to the grid that matches the role. The paging handlers rebind with the same stored
''' string, so they depend on the first load having built it.
''' </summary>
Public Class ApprovedOD
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents grdselfOD As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents tblMyODEntries As Global.System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents grvODList As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents tblAllODEntries As Global.System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Dim strEmpId, strEmpName As String
    ''' <summary>
    ''' Kept in view state so the filter built on the first request is still there on paging
    ''' postbacks. It reads as Nothing until Page_Load assigns it.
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
        ' Without EmpID in the session, no filter is built and nothing is bound, so both grids
        ' render empty.
        If Session("EmpID") IsNot Nothing Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()

            If Page.IsPostBack = False Then
                FilterCondition = ""
                If Session("EmpRole").ToString = "Normal User" Then
                    tblMyODEntries.Visible = True
                    tblAllODEntries.Visible = False

                    ' Normal users are limited to their own employee id and get the self grid,
                    ' tblMyODEntries.
                    FilterCondition = " and Employees.EmployeeId = '" & strEmpId & "' "
                Else
                    tblMyODEntries.Visible = False
                    tblAllODEntries.Visible = True

                    ' A searchdeptId in the session replaces the user's own department, while the
                    ' company still comes from the session.
                    If Session("searchdeptId") Is Nothing Then
                        FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    Else
                        FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    End If

                End If
                ' The date-range clause is added only when both fdate and Todate carry text.
                If (Request.QueryString("fdate").ToString <> "" AndAlso Request.QueryString("Todate").ToString <> "") Then
                    Dim fromText As String = Nothing
                    Dim toText As String = Nothing
                    ' If either date fails to parse, Page_Load returns before the status clause is
                    ' added and before binding, so the grid stays unbound.
                    If Not (TryFormatFilterDate(Request.QueryString("fdate").ToString, fromText) AndAlso TryFormatFilterDate(Request.QueryString("Todate").ToString, toText)) Then
                        Return
                    End If
                    ' Overlap test: a record is kept when its span touches the requested range at
                    ' all. For example, a record covering days 10–12 against a range of days 11–20
                    ' passes, because 10 <= 20 and 12 >= 11.
                    FilterCondition = FilterCondition & " and EmployeeOnDutyRecords.FromDate <= #" & toText & "# and EmployeeOnDutyRecords.ToDate >= #" & fromText & "# "
                End If
                FilterCondition = FilterCondition & " and EmployeeOnDutyRecords.Status = 'Approved' "
                If (Request.QueryString("EId").ToString <> "") Then
                    ' Prefix match on the id, with single quotes doubled so the value stays inside
                    ' the quoted literal. The name filter below works the same way.
                    FilterCondition = FilterCondition & " and Employees.EmployeeId LIKE  '" & Request.QueryString("EId").Replace("'", "''") & "%' "
                End If
                If (Request.QueryString("EName").ToString <> "") Then
                    FilterCondition = FilterCondition & " and Employees.EmployeeName LIKE  '" & Request.QueryString("EName").Replace("'", "''") & "%' "
                End If

                BindODList(FilterCondition)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the filter through GetODEntries, binds the dataset to the grid for the current role,
    ''' then hides that grid's third column. Any exception shows a browser alert through a startup
    ''' script instead of propagating.
    ''' </summary>
    Public Sub BindODList(ByVal FilterCondition As String)
        Try
            Dim ds As New DataSet()
            Dim EmpMan As New EssManagement
            EmpMan.GetODEntries(ds, FilterCondition)
            If Session("EmpRole").ToString = "Normal User" Then
                grdselfOD.DataSource = ds
                grdselfOD.DataBind()
                grdselfOD.Columns(2).Visible = False
            Else
                grvODList.DataSource = ds
                grvODList.DataBind()
                grvODList.Columns(2).Visible = False
            End If
        Catch ex As Exception
            Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to load OD entries. Please contact admin.');", True)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the new page index before rebinding, so DataBind renders the requested page using the
    ''' filter stored in view state.
    ''' </summary>
    Protected Sub grdselfOD_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        grdselfOD.PageIndex = e.NewPageIndex
        BindODList(FilterCondition)
    End Sub
    Protected Sub grvODList_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        grvODList.PageIndex = e.NewPageIndex
        BindODList(FilterCondition)
    End Sub

    ''' <summary>
    ''' Strips '#' characters, which the callers use as date delimiters, and parses with the
    ''' invariant culture. It writes yyyy/MM/dd, adding HH:mm:ss only when the time is not midnight;
    ''' a value with 14:30 becomes the date followed by 14:30:00. It returns False and Nothing when
    ''' the value is Nothing or unparseable.
    ''' </summary>
    Private Shared Function TryFormatFilterDate(ByVal value As String, ByRef formatted As String) As Boolean
        Dim parsed As DateTime
        If value Is Nothing OrElse Not DateTime.TryParse(value.Replace("#", "").Trim(), CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, parsed) Then
            formatted = Nothing
            Return False
        End If
        If parsed.TimeOfDay = TimeSpan.Zero Then
            formatted = parsed.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
        Else
            formatted = parsed.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
        End If
        Return True
    End Function

End Class
