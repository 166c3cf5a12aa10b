' Shows a leave summary grid for one employee and one year, with the way the employee is chosen
' depending on the session role. Without an EmpID in session, Page_Load only redirects the parent
' window. On first load, a "Normal User" gets the summary for their session ID. Other roles get an
' employee list filtered by department and company. The chosen Id and the filter live in view
' state, so btnGo_Click and paging rebuild the grid through CreateGrid without reloading the list.
Imports FenreNorWebSDK
Imports System.Web
Imports System.Web.UI
Imports FenreNorLibrary
Imports System.Data
Imports System.Web.UI.WebControls

Public Class LeaveSummaryESS
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents lblHeader As System.Web.UI.WebControls.Label
    Protected WithEvents tdEmp1 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents drpYear As System.Web.UI.WebControls.DropDownList
    Protected WithEvents tdEmp2 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdEmp3 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents drpEmployee As System.Web.UI.WebControls.DropDownList
    Protected WithEvents tdEmp4 As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents btnGo As System.Web.UI.WebControls.Button
    Protected WithEvents grvList As System.Web.UI.WebControls.GridView
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Dim strEmpId, strEmpName As String

    ''' <summary>
    ''' Kept in view state so the fragment built on first load survives postbacks. TryCast makes the
    ''' getter return Nothing until the value is set.
    ''' </summary>
    Protected Property FilterCondition() As String
        Get
            Return TryCast(Me.ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            Me.ViewState("FilterCondition") = value
        End Set
    End Property

    Protected Property strfilter() As String
        Get
            Return TryCast(Me.ViewState("strfilter"), String)
        End Get
        Set(ByVal value As String)
            Me.ViewState("strfilter") = value
        End Set
    End Property

    ''' <summary>
    ''' Must stay numeric or empty. CreateGrid treats empty as no selection and passes anything else
    ''' to CInt, which throws on non-numeric text.
    ''' </summary>
    Protected Property strEmployeeID() As String
        Get
            Return TryCast(Me.ViewState("strEmployeeID"), String)
        End Get
        Set(ByVal value As String)
            Me.ViewState("strEmployeeID") = value
        End Set
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Years are filled only on first load, and view state keeps the list and the chosen year
        ' across postbacks.
        If Not (IsPostBack) Then
            LoadYear()
        End If
        ' With no EmpID in session, the only work done is registering a script that sends the
        ' parent window to the default page.
        If Not Session("EmpID") Is Nothing Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()
            Dim dtNow = DateTime.Now
            Dim str = dtNow.ToString
            Dim ConvDate1 = Convert.ToDateTime(str.ToString())
            Dim day = ConvDate1.Month
            Dim strCurrentMonth = day.ToString
            Dim strCurrentYear = (ConvDate1.Year).ToString()

            If Not (IsPostBack) Then
                FilterCondition = ""
                If Session("EmpRole").ToString() = "Normal User" Then
                    lblHeader.Text = "Leave Summary"
                    strEmployeeID = Session("ID").ToString()

                    tdEmp3.Attributes.Add("style", "display:none")
                    tdEmp4.Attributes.Add("style", "display:none")
                    CreateGrid()
                Else
                    ' A searchdeptId in session takes precedence over the user's own DepartmentId.
                    ' The text begins with " and " so it can be joined onto other conditions.
                    If Session("searchdeptId") Is Nothing Then
                        Me.FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    Else
                        Me.FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                    End If

                    ' Must run before CreateGrid, because it sets strEmployeeID to the first
                    ' listed employee, and that employee is what the first grid shows.
                    LoadEmployee()
                    tdEmp1.Attributes.Add("style", "display:inline")
                    tdEmp2.Attributes.Add("style", "display:inline")
                    tdEmp3.Attributes.Add("style", "display:inline")
                    tdEmp4.Attributes.Add("style", "display:inline")
                    lblHeader.Text = "Employee Leave Summary"
                    CreateGrid()
                End If
            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If

    End Sub

    Protected Sub grvList_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        ' With the data source set in code, the new page only appears after the data is queried
        ' and bound again.
        grvList.PageIndex = e.NewPageIndex
        If strfilter = "" OrElse strfilter Is Nothing Then
            CreateGrid()
        Else

            CreateGrid()
        End If
    End Sub
    Protected Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click

        ' Storing the selection in view state keeps later page changes on the same employee. An
        ' exception leaves the Id empty, so no query runs.
        Try
            strEmployeeID = drpEmployee.SelectedValue.ToString
        Catch ex As Exception
            strEmployeeID = ""
        End Try
        CreateGrid()

    End Sub
    Private Sub LoadYear()

        Dim clsUti As New Utilities
        Dim dtData As New DataTable
        ' The start is twenty years before the current one. If the result has one ascending row
        ' per year from that start, index 20 is the current year (Y-20 plus 20 gives Y).
        clsUti.GetYearList(dtData, DateTime.Now.Year - 20, 41)
        drpYear.DataSource = dtData
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()
    End Sub
    Sub CreateGrid()
        If Not String.IsNullOrEmpty(strEmployeeID) Then
            Dim objclsEmployee As New FenreNorLibrary.EmployeeManagement
            Dim empID As Integer = CInt(strEmployeeID)
            Dim Out As Integer = 0
            Dim db As New DataSet

            objclsEmployee.GetEmployeeLeaveSummary(db, CInt(drpYear.SelectedValue), empID)
            ' Assumes the call always returns at least one table. An empty result is bound as
            ' well, so rows from an earlier selection are cleared.
            If db.Tables(0).Rows.Count > 0 Then
                grvList.DataSource = db
                grvList.DataBind()
            Else
                grvList.DataSource = Nothing
                grvList.DataBind()
            End If
        Else
            grvList.DataSource = Nothing
        End If

    End Sub
    Sub LoadEmployee()
        Dim objclsEmp As New FenreNorLibrary.EssManagement
        Dim db As New DataSet

        ' Employees are listed by their EmployeeId text, but the value is the Id column, which
        ' CreateGrid converts to an integer.
        objclsEmp.GetEmployeesList(db, FilterCondition)
        drpEmployee.DataSource = db
        drpEmployee.DataTextField = "EmployeeId"
        drpEmployee.DataValueField = "Id"
        drpEmployee.DataBind()
        ' After DataBind the first item is selected by default, so this picks the first employee.
        Try
            strEmployeeID = drpEmployee.SelectedValue.ToString
        Catch ex As Exception
            strEmployeeID = ""
        End Try
    End Sub
End Class
