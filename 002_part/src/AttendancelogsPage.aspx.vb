Imports System
Imports System.Data


Imports System.Data.SqlClient
Imports System.Web.UI


Imports FenreNorLibrary
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Globalization

''' <summary>
''' Shows attendance logs for a date range, scoped by the session's role: normal users see their own
''' rows and other roles see their department and company, with id and name search. The first
''' request sets the date boxes to the current month up to today and builds a base clause string in
''' FilterCondition. The Go button builds a complete filter in strfilter from that base, the dates
''' and the search boxes. BindAttLogs appends the text-box dates itself only while strfilter is
''' still empty, and paging picks whichever filter is in effect. Both filters live in view state, so
''' they persist across postbacks.
''' </summary>
Public Class AttendancelogsPage
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents lblHeader As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tdEmp1 As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents txtEmpId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents tdEmp2 As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdEmp3 As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents txtEmpName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents tdEmp4 As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents txt_FromDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents cal_FromDate As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents txt_ToDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Calendar1 As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents btnGo As Global.System.Web.UI.WebControls.Button
    Protected WithEvents tdempid As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdempname As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents grvList As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Dim strEmpId, strEmpName As String
    ''' <summary>
    ''' Base role/department clause from the first load, with no dates and no search terms.
    ''' </summary>
    Protected Property FilterCondition() As String
        Get
            Return TryCast(ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            ViewState("FilterCondition") = value
        End Set
    End Property

    ''' <summary>
    ''' Full filter produced by the Go button. While it is empty, BindAttLogs adds the date range
    ''' from the text boxes on each bind.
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
        If Page.IsPostBack = False Then

            ' The date boxes render read-only, so the browser does not accept typed input in them.
            txt_FromDate.Attributes.Add("Readonly", "True")
            txt_ToDate.Attributes.Add("Readonly", "True")
            ' The default range runs from the first of the current month to today, both as
            ' yyyy/MM/dd.
            txt_FromDate.Text = CDate((Now.Year) & "/" & (Now.Month) & "/" & "01").ToString("yyyy/MM/dd")
            txt_ToDate.Text = Now.ToString("yyyy/MM/dd")

        End If

        ' The date defaults above are set even without a session. Without EmpID, a startup script
        ' sends the parent window to Default.aspx.
        If Session("EmpID") IsNot Nothing Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()

            Dim sss As String = DateTime.Now.ToString()
            Dim date1 As DateTime = Convert.ToDateTime(sss.ToString())

            Dim mon As String = date1.Month.ToString()
            Dim year As String = date1.Year.ToString()
            '' Get the data from the database
            If Page.IsPostBack = False Then
                FilterCondition = ""
                If Session("EmpRole").ToString = "Normal User" Then
                    lblHeader.Text = "Attendance Logs"
                    ' Normal users are filtered on Employees.Id from Session("ID") rather than on
                    ' EmployeeId. Their search cells are hidden.
                    FilterCondition = " and Employees.Id = " & Session("ID").ToString() & " "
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
                    lblHeader.Text = "Employee Attendance Logs"

                    ' A searchdeptId in the session overrides the user's department, while the
                    ' company still comes from the session.
                    If Session("searchdeptId") Is Nothing Then
                        FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                        BindAttLogs(FilterCondition)
                    Else
                        FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                        BindAttLogs(FilterCondition)
                    End If
                End If

            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub

    ''' <summary>
    ''' The parameter shadows the FilterCondition property, so appending dates here changes only the
    ''' local copy and never the stored base clause.
    ''' </summary>
    Public Sub BindAttLogs(ByVal FilterCondition As String)
        Try

            Dim EmpMan As EssManagement = New EssManagement()
            Dim ds As DataSet = New DataSet()
            ' In VB, comparing Nothing to "" is True, so either test alone covers a view state
            ' that has never been set.
            If strfilter = "" OrElse strfilter Is Nothing Then

                Dim sss As String = DateTime.Now.ToString()
                Dim date1 As DateTime = Convert.ToDateTime(sss.ToString())

                Dim mon As String = date1.Month.ToString()
                Dim year As String = date1.Year.ToString()
                Dim fromdate As String = Nothing
                Dim days As Integer = Date.DaysInMonth(CInt(Convert.ToInt16(year)), CInt(Convert.ToInt16(mon)))
                Dim Todate As String = Nothing
                ' On a date that cannot be parsed, it exits without binding, and the grid keeps
                ' whatever it showed before.
                If Not (TryFormatFilterDate(txt_FromDate.Text, fromdate) AndAlso TryFormatFilterDate(txt_ToDate.Text, Todate)) Then
                    Exit Sub
                End If

                ' Inclusive range on AttendanceDate; with the defaults it spans the first of the
                ' month through today.
                FilterCondition = FilterCondition & " and Attendance.AttendanceDate >= #" & fromdate & "# and Attendance.AttendanceDate <= #" & Todate & "# "
                EmpMan.GetAttLogs(ds, FilterCondition)
            Else
                EmpMan.GetAttLogs(ds, FilterCondition)
            End If
            Me.grvList.DataSource = ds
            Me.grvList.DataBind()

            If Session("EmpRole").ToString = "Normal User" Then
                ' Normal users also lose the second and third grid columns and the employee id and
                ' name cells.
                grvList.Columns(1).Visible = False
                grvList.Columns(2).Visible = False
                Me.tdempid.Visible = False
                Me.tdempname.Visible = False
            Else

            End If
        Catch ex As Exception
            ' Any failure while loading or binding becomes a browser alert instead of an unhandled
            ' error.
            ClientScript.RegisterStartupScript(Me.GetType(), "BindAttLogsError", "<script type='text/javascript'>alert('Unable to load attendance logs. Please try again.');</script>")
        End Try
    End Sub

    Protected Sub grvList_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        grvList.PageIndex = e.NewPageIndex
        ' Once Go has set strfilter, it already holds the dates and search terms. Otherwise the
        ' base clause is passed, and BindAttLogs adds the current text-box dates.
        If strfilter = "" OrElse strfilter Is Nothing Then
            BindAttLogs(FilterCondition)
        Else
            BindAttLogs(strfilter)
        End If

    End Sub

    Protected Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        Dim fromdate As String = Nothing
        Dim Todate As String = Nothing
        ' Both dates are checked first, and on failure strfilter keeps its previous value.
        If Not (TryFormatFilterDate(txt_FromDate.Text, fromdate) AndAlso TryFormatFilterDate(txt_ToDate.Text, Todate)) Then
            Return
        End If

        strfilter = ""
        ' Every click rebuilds from the base clause, so search terms from earlier clicks do not
        ' pile up.
        strfilter = FilterCondition
        ' The date clause makes strfilter non-empty, so later binds and paging take the
        ' full-filter path.
        strfilter = strfilter & " and Attendance.AttendanceDate >= #" & fromdate & "# and Attendance.AttendanceDate <= #" & Todate & "#"

        If txtEmpId.Text <> "" Then
            ' Prefix match on the typed id, with single quotes doubled so the text stays inside
            ' the literal. The name filter below follows the same pattern.
            strfilter = strfilter & " and Employees.EmployeeId LIKE  '" & txtEmpId.Text.Replace("'", "''") & "%' "
        End If
        If txtEmpName.Text <> "" Then
            strfilter = strfilter & " and Employees.EmployeeName LIKE  '" & txtEmpName.Text.Replace("'", "''") & "%' "
        End If

        BindAttLogs(strfilter)
    End Sub

    ''' <summary>
    ''' Parses the date after removing '#' delimiters, using the invariant culture. It returns
    ''' yyyy/MM/dd, plus HH:mm:ss only when the time is not midnight, or False with Nothing for
    ''' Nothing or unparseable input.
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
