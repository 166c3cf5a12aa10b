' Shows a paged grid of holidays for one chosen year to a signed-in employee. On the first
' request, Page_Load fills the year list, selects the current year and binds it. The Go button and
' grid paging rebind using the filter text kept in ViewState through FilterCondition, so paging
' keeps the last chosen year across postbacks. BindHolidayList passes that filter to
' FenreNorLibrary.EssManagement.GetHolidayList, which fills a DataSet that is bound to the grid.
' With no EmpID in session, a startup script sends the parent window to ../Default.aspx instead.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FenreNorLibrary
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.HttpContext
Imports System.Web.SessionState
Imports System.Web.UI.Page
Imports System.Web.HttpServerUtility


Partial Class HolidayPage
    Inherits System.Web.UI.Page
    Dim strEmpId As String
    Dim strEmpName As String
    Dim strEmpCode As String
    ''' <summary>
    ''' The filter is kept in ViewState so it survives postbacks; before it is first set, TryCast
    ''' returns Nothing.
    ''' </summary>
    Protected Property FilterCondition() As String
        Get
            Return TryCast(Me.ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            Me.ViewState("FilterCondition") = value
        End Set
    End Property
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("EmpID") IsNot Nothing Then
            strEmpId = Session("EmpID").ToString
            strEmpName = Session("EmpName").ToString
            Dim mycurr As DateTime = DateTime.Now()
            Dim Curr As DateTime = Convert.ToDateTime(mycurr.ToString())
            Dim CurrentMonth As String = Curr.Month.ToString()
            Dim CurrentYear As String = Curr.Year.ToString()
            If Not IsPostBack Then
                LoadYear()
                ' LoadYear always includes the current year, so this value is present in the list.
                drpYears.SelectedValue = CurrentYear
                FilterCondition = ""
                lblHeader.Text = "Holiday List"
                ' For the year 2024 this yields " and year(HolidayDate) = ' 2024 ' ", which is
                ' also what paging reuses later.
                FilterCondition = " and year(HolidayDate) = ' " & drpYears.SelectedValue & " ' "
                BindHolidayList(FilterCondition)
            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub
    ''' <summary>
    ''' Any exception from loading or binding is caught, the grid is cleared and the user is told, so the page still renders.
    ''' </summary>
    Public Sub BindHolidayList(ByVal FilterCondition As String)
        Try
            Dim ds As New DataSet
            Dim objEmgmt As New FenreNorLibrary.EssManagement
            objEmgmt.GetHolidayList(ds, FilterCondition)
            grvList.DataSource = ds
            grvList.DataBind()
        Catch
            grvList.DataSource = Nothing
            grvList.DataBind()
            ClientScript.RegisterStartupScript(Me.GetType(), "HolidayLoadError", "<script type='text/javascript'>alert('The holiday list could not be loaded. Please try again later.');</script>")
        End Try
    End Sub

    Protected Sub grvList_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        ' PageIndex must be set before rebinding, or the grid would redraw the old page.
        grvList.PageIndex = e.NewPageIndex
        BindHolidayList(FilterCondition)
    End Sub

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim selectedYear As Integer
        ' If parsing fails, selectedYear stays 0 and the filter is built for year 0.
        Integer.TryParse(drpYears.SelectedValue, selectedYear)
        FilterCondition = " and year(HolidayDate) = ' " & selectedYear.ToString() & " ' "
        BindHolidayList(FilterCondition)
    End Sub
    Private Sub LoadYear()
        drpYears.Items.Clear()
        ' In 2024 the list runs from 2014 to 2063, which is 50 entries.
        Dim startDate As Integer = DateTime.Now.AddYears(-10).Year
        Dim endDate As Integer = DateTime.Now.AddYears(40).Year - 1
        For iLoop As Integer = startDate To endDate
            drpYears.Items.Add(iLoop.ToString())
        Next

    End Sub

    Protected Sub OtherHolidays_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OtherHolidays.Click
        Response.Redirect("OtherHolidayPage.aspx")
    End Sub
End Class
