Imports FenreNorWebSDK

Partial Public Class PunchRecordPage
    Inherits System.Web.UI.Page
    Dim strEmpId As String
    Dim strEmpName As String

    Protected Property FilterCondition() As String
        Get
            Return TryCast(ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            ViewState("FilterCondition") = value
        End Set
    End Property

    ''' <summary>
    ''' Stays empty until btnGo is clicked. After that it holds the full filter in ViewState, with
    ''' dates and search terms, and a non-empty value tells BindAttLogs and paging to use it as it
    ''' is.
    ''' </summary>
    Protected Property strfilter() As String
        Get
            Return TryCast(ViewState("strfilter"), String)
        End Get
        Set(ByVal value As String)
            ViewState("strfilter") = value
        End Set
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then
            ' Set as an HTML attribute rather than through the ReadOnly property, so the browser
            ' blocks typing while the posted text is still read on the server.
            txt_FromDate.Attributes.Add("Readonly", "True")
            txt_ToDate.Attributes.Add("Readonly", "True")
            ' The defaults run from the first of the current month to today; they are set before
            ' the session check so the first BindAttLogs call below can read them.
            txt_FromDate.Text = CDate(Now().Year & "/" & Now().Month & "/" & "01").ToString("yyyy/MM/dd")
            txt_ToDate.Text = Now().ToString("yyyy/MM/dd")
        End If
        If Not (Session("EmpID") Is Nothing) Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()
            Dim sDate As DateTime = DateTime.Now
            Dim datevalue As String = (sDate.ToString())

            Dim dt As DateTime = Convert.ToDateTime(datevalue.ToString())
            Dim result As String = dt.Month.ToString()
            Dim resultyear As String = dt.Year.ToString()

            If (Not IsPostBack) Then
                FilterCondition = ""
                ' A Normal User sees only their own punches, matched on Session ID, and the four
                ' employee search cells are hidden; any other role gets a department and company
                ' filter.
                If (Session("EmpRole").ToString() = "Normal User") Then

                    lblHeader.Text = "Punch Records"
                    FilterCondition = " and Employees.Id = " + Session("ID").ToString() + " "
                    tdEmp1.Attributes.Add("style", "display:none")
                    tdEmp2.Attributes.Add("style", "display:none")
                    tdEmp3.Attributes.Add("style", "display:none")
                    tdEmp4.Attributes.Add("style", "display:none")
                    BindAttLogs(FilterCondition)
                Else
                    tdEmp1.Attributes.Add("style", "display:inline")
                    tdEmp2.Attributes.Add("style", "display:inline")
                    tdEmp3.Attributes.Add("style", "display:inline")
                    tdEmp4.Attributes.Add("style", "display:inline")
                    lblHeader.Text = "Employee Punch Records"
                    ' When searchdeptId is present in the session, it takes the place of the
                    ' user's own DepartmentId.
                    If (Session("searchdeptId") Is Nothing) Then
                        FilterCondition = " and Employees.DepartmentId = " + Session("DepartmentId").ToString() + " and Companies.CompanyId = " + Session("CompanyId").ToString() + " "
                    Else
                        FilterCondition = " and Employees.DepartmentId = " + Session("searchdeptId").ToString() + " and Companies.CompanyId = " + Session("CompanyId").ToString() + " "

                    End If
                    BindAttLogs(FilterCondition)
                End If
            End If
        Else
            ClientScript.RegisterStartupScript(Me.[GetType](), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If


    End Sub


#Region "Methods"

    Public Sub BindAttLogs(ByVal FilterCondition As String)
        Try
            Dim emp As FenreNorLibrary.EssManagement = New FenreNorLibrary.EssManagement()
            Dim ds As DataSet = New DataSet()
            ' With no search filter stored, the date range from the textboxes is appended here; a
            ' stored strfilter already carries its dates, so the argument goes through unchanged.
            If (strfilter = "" OrElse strfilter Is Nothing) Then
                Dim sDate As DateTime = DateTime.Now
                Dim datevalue As String = (sDate.ToString())

                Dim dt As DateTime = Convert.ToDateTime(datevalue.ToString())
                Dim result As String = dt.Month.ToString()
                Dim resultyear As String = dt.Year.ToString()
                Dim FromDate As DateTime
                ' The text is converted to DateTime implicitly with the current culture; text that
                ' does not parse throws and ends in the alert in the Catch block.
                FromDate = txt_FromDate.Text
                Dim date1 As String = FromDate.ToString("yyyy-MM-dd")

                Dim totalDays As Integer = Date.DaysInMonth(Convert.ToInt16(resultyear), Convert.ToInt16(result))
                Dim ToDate As DateTime
                ToDate = txt_ToDate.Text
                Dim date2 As String = ToDate.ToString("yyyy-MM-dd")
                ' Dates are wrapped in # delimiters and the range covers whole days, from
                ' yyyy-MM-dd 00:00:00 on the start day to 23:59:59 on the end day.
                FilterCondition = (FilterCondition & " and DeviceLogs.LogDate >= #") + date1 + " 00:00:00# and DeviceLogs.LogDate <= #" + date2 + " 23:59:59# "
                emp.GetPunchRecords(ds, FilterCondition)
            Else
                emp.GetPunchRecords(ds, FilterCondition)
            End If
            grvList.DataSource = ds
            grvList.DataBind()
        Catch ex As Exception
            ' On failure the grid is not rebound and keeps what it showed before.
            ClientScript.RegisterStartupScript(Me.[GetType](), "BindAttLogsError", "<script type='text/javascript'>alert('Unable to load punch records. Please check the dates and try again.');</script>")
        End Try
    End Sub

#End Region

#Region "Page Index"

    Protected Sub grvList_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        grvList.PageIndex = e.NewPageIndex
        ' Paging must reuse the filter that produced the current grid: the stored search if there
        ' is one, or else the base condition, to which BindAttLogs adds the dates again.
        If (strfilter = "" OrElse strfilter Is Nothing) Then
            BindAttLogs(FilterCondition)
        Else
            BindAttLogs(strfilter)
        End If

    End Sub


#End Region


    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
        Dim FromDate As DateTime
        FromDate = txt_FromDate.Text
        Dim date1 As String = FromDate.ToString("yyyy-MM-dd")


        Dim ToDate As DateTime
        ToDate = txt_ToDate.Text
        Dim date2 As String = ToDate.ToString("yyyy-MM-dd")
        strfilter = ""
        ' The search starts from the role-based FilterCondition, so the user or department limit
        ' still applies.
        strfilter = FilterCondition
        strfilter = (strfilter & " and DeviceLogs.LogDate >= #") + date1 + " 00:00:00# and DeviceLogs.LogDate <= #" + date2 + " 23:59:59#  "

        If (txtEmpId.Text <> "") Then
            ' Apostrophes are doubled, and the trailing % makes this a prefix match, so 12 finds
            ' 12, 120 and 1234.
            strfilter = strfilter + " and Employees.EmployeeId LIKE  '" + txtEmpId.Text.Replace("'", "''") + "%' "
        End If
        If (txtEmpName.Text <> "") Then
            strfilter = strfilter + " and Employees.EmployeeName LIKE  '" + txtEmpName.Text.Replace("'", "''") + "%' "
        End If


        BindAttLogs(strfilter)
    End Sub
End Class
