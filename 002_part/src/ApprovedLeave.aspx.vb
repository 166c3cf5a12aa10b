Partial Public Class ApprovedLeave
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Set from the session on every request, including postbacks, before any handler reads them.
    ''' </summary>
    Dim strEmpId As String
    Dim strEmpName As String

#Region "Page Load "
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If (Session("EmpID") IsNot Nothing) Then

            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()
            If (Not IsPostBack) Then

                ' The filter is built only on the first load; postbacks reuse the copy that
                ' FilterCondition keeps in view state.
                FilterCondition = ""

                ' A normal user sees only their own leaves in grdselfleave, while any other role
                ' sees grv_LaeveList scoped to a department and the session's company.
                If (Session("EmpRole").ToString() = "Normal User") Then
                    tblMyProfile.Visible = True
                    tblAllProfile.Visible = False

                    FilterCondition = " and Employees.EmployeeId = '" & strEmpId & "' "

                Else
                    tblMyProfile.Visible = False
                    tblAllProfile.Visible = True

                    ' A department chosen in an earlier search, held as searchdeptId, takes
                    ' precedence over the user's own DepartmentId.
                    If (Session("searchdeptId") Is Nothing) Then
                        FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "


                    Else
                        FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    End If
                End If


                ' Both dates must be supplied, and if either fails to parse, the date clause is
                ' left out and the list is not limited by date.
                If (Request.QueryString("fdate").ToString() <> "" AndAlso Request.QueryString("Todate").ToString() <> "") Then
                    Dim toLiteral As String = ToDateLiteral(Request.QueryString("Todate").ToString())
                    Dim fromDateLiteral As String = ToDateLiteral(Request.QueryString("fdate").ToString())
                    If (toLiteral IsNot Nothing AndAlso fromDateLiteral IsNot Nothing) Then
                        ' A leave is kept when it starts on or before the To date and ends on or
                        ' after the From date, so leaves that only partly fall inside the range
                        ' are still listed.
                        FilterCondition = FilterCondition & " and EmployeeLeaves.FromDate <= " & toLiteral & " and EmployeeLeaves.ToDate >=  " & fromDateLiteral & " "
                    End If
                End If
                ' Appended in every case, so both grids list only approved leaves.
                FilterCondition = FilterCondition & " and EmployeeLeaves.Status = 'Approved' "

                If (Request.QueryString("EId").ToString() <> "") Then
                    ' Prefix match, with single quotes doubled so the typed text stays inside the
                    ' quoted literal.
                    FilterCondition = FilterCondition & " and Employees.EmployeeId LIKE  '" & Request.QueryString("EId").Replace("'", "''") & "%' "
                End If

                If (Request.QueryString("EName").ToString() <> "") Then
                    FilterCondition = FilterCondition & " and Employees.EmployeeName LIKE  '" & Request.QueryString("EName").Replace("'", "''") & "%' "
                End If

                ' Every clause above begins with "and", and the whole string is handed to
                ' GetLeaveList as it stands.
                BindLeaveList(FilterCondition)

            End If
        Else
            ' Reached when the session has no EmpID: nothing is bound, and the parent window is
            ' sent to ../Default.aspx.
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")

        End If

    End Sub
#End Region


    ''' <summary>
    ''' Removes any # characters, parses the text with the invariant culture and rewrites it as
    ''' #MM/dd/yyyy HH:mm:ss#; unparseable text returns Nothing, which Page_Load treats as no date
    ''' filter.
    ''' </summary>
    Private Shared Function ToDateLiteral(ByVal value As String) As String
        Dim parsed As DateTime
        If DateTime.TryParse(value.Replace("#", ""), System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsed) Then
            Return "#" & parsed.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"
        End If
        Return Nothing
    End Function

#Region "Bind Leave "
    ''' <summary>
    ''' Fills a new DataSet for each call and binds it to the grid for the current role, hiding the
    ''' third column after binding; any exception is caught and shown only as a browser alert.
    ''' </summary>
    Public Sub BindLeaveList(ByVal FilterCondition As String)

        Try
            Dim ds As DataSet = New DataSet()
            Dim objemp As New FenreNorLibrary.EssManagement()

            objemp.GetLeaveList(ds, FilterCondition)

            ' Uses the same role test as Page_Load, so the data goes to the grid that is visible.
            If (Session("EmpRole").ToString() = "Normal User") Then
                grdselfleave.DataSource = ds
                grdselfleave.DataBind()
                grdselfleave.Columns(2).Visible = False

            Else
                grv_LaeveList.DataSource = ds
                grv_LaeveList.DataBind()
                grv_LaeveList.Columns(2).Visible = False
            End If

        Catch ex As Exception
            ClientScript.RegisterStartupScript(Me.[GetType](), "BindError", "<script type='text/javascript'>alert('Unable to load the leave list.');</script>")
        End Try
    End Sub
#End Region


#Region "self Pagination Index Changing"
    ''' <summary>
    ''' Rebinds with the filter saved on the first load, so the same search holds across pages.
    ''' </summary>
    Protected Sub grdselfleave_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdselfleave.PageIndexChanging
        grdselfleave.PageIndex = e.NewPageIndex
        BindLeaveList(FilterCondition)
    End Sub
#End Region

#Region "all Pagination Index Changing"
    ''' <summary>
    ''' Same paging steps as the self grid, applied to the department grid.
    ''' </summary>
    Protected Sub grv_LaeveList_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        grv_LaeveList.PageIndex = e.NewPageIndex
        BindLeaveList(FilterCondition)
    End Sub
#End Region

#Region " FilterCondition Session "

    ''' <summary>
    ''' Kept in ViewState so it survives postbacks without rereading the query string; returns
    ''' Nothing if it was never set.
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

End Class
