Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.webcontrols
Imports System.Web.UI.HtmlControls
Imports System
Imports System.Web.Security
Imports System.Data
Imports System.Data.SqlClient
Imports System.Resources
Imports FenreNorLibrary

Partial Public Class RejectedOD
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Here strEmpId is taken from Session("EmpID") and is later compared against
    ''' Employees.EmployeeId.
    ''' </summary>
    Dim strEmpId As String
    Dim strEmpName As String

#Region "Properties"

    ''' <summary>
    ''' Kept in ViewState so the paging handlers rebind with the same filter built on first load.
    ''' </summary>
    Protected Property FilterCondition() As String
        Get
            Return TryCast(ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            ViewState("FilterCondition") = value
        End Set
    End Property

#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not (Session("EmpID") Is Nothing)) Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()

            If (Not IsPostBack) Then

                Me.FilterCondition = ""

                ' A "Normal User" sees only their own records in the self table. Every other role
                ' sees the department-wide table, scoped like ApplyShift by searchdeptId or the
                ' session department, plus the company.
                If (Session("EmpRole").ToString() = "Normal User") Then
                    tblMyODEntries.Visible = True
                    tblAllODEntries.Visible = False

                    Me.FilterCondition = " and Employees.EmployeeId = '" & strEmpId & "' "
                Else
                    tblMyODEntries.Visible = False
                    tblAllODEntries.Visible = True

                    If (Session("searchdeptId") Is Nothing) Then

                        Me.FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString & " and Companies.CompanyId = " & Session("CompanyId").ToString & " "
                    Else

                        Me.FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString & " and Companies.CompanyId = " & Session("CompanyId").ToString & " "
                    End If
                End If

                ' Each query-string key read here and below (fdate, Todate, EId, EName) must be
                ' present in the URL. A date filter is added only when both dates are non-empty
                ' and parse as dates.
                If (Not Request.QueryString("fdate").ToString() = "" AndAlso Not Request.QueryString("Todate").ToString() = "" AndAlso IsDate(Request.QueryString("fdate").ToString()) AndAlso IsDate(Request.QueryString("Todate").ToString())) Then


                    ' Keeps any record whose period overlaps the requested range: it must start on
                    ' or before Todate and end on or after fdate. For example, a range of
                    ' 10/01–10/05 keeps a record running 09/28–10/02. Dates are written as
                    ' invariant MM/dd/yyyy inside # delimiters.
                    Me.FilterCondition += " and EmployeeOnDutyRecords.FromDate <= #" & CDate(Request.QueryString("Todate").ToString()).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "# and EmployeeOnDutyRecords.ToDate >= #" & CDate(Request.QueryString("fdate").ToString()).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "# "

                End If
                ' The Rejected status condition is always added, whether or not the date filter
                ' was.
                Me.FilterCondition += " and EmployeeOnDutyRecords.Status = 'Rejected' "
                If (Not Request.QueryString("EId").ToString() = "") Then
                    ' Prefix match on the employee code. Single quotes are doubled so the value
                    ' stays inside the SQL string literal, and EName is handled the same way.
                    Me.FilterCondition += " and Employees.EmployeeId LIKE  '" + Request.QueryString("EId").Replace("'", "''") + "%' "
                End If

                If (Not Request.QueryString("EName").ToString() = "") Then
                    Me.FilterCondition += " and Employees.EmployeeName LIKE  '" + Request.QueryString("EName").Replace("'", "''") + "%' "
                End If

                BindODList(FilterCondition)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the entries once and binds them to the grid matching the session role. Column index 2
    ''' is hidden after each bind. Any exception is caught and reported to the user as an alert.
    ''' </summary>
    Sub BindODList(ByVal FilterCondition As String)
        Try
            Dim dsOD As New DataSet()
            Dim Essobj As New EssManagement
            Essobj.GetODEntries(dsOD, FilterCondition)

            If (Session("EmpRole").ToString() = "Normal User") Then
                grdselfOD.DataSource = dsOD
                grdselfOD.DataBind()
                grdselfOD.Columns(2).Visible = False
            Else
                grvODList.DataSource = dsOD
                grvODList.DataBind()

                grvODList.Columns(2).Visible = False
            End If

        Catch ex As Exception
            Me.Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to load OD entries. Please contact admin.');", True)
        End Try

    End Sub

    Protected Sub grdselfOD_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        ' The new page index must be set before rebinding so the grid shows the requested page of
        ' the stored filter's results.
        grdselfOD.PageIndex = e.NewPageIndex
        BindODList(FilterCondition)
    End Sub

    Protected Sub grvODList_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        grvODList.PageIndex = e.NewPageIndex
        BindODList(FilterCondition)
    End Sub

End Class
