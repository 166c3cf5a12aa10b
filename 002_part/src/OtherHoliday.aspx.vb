Imports FenreNorWebSDK

Partial Public Class OtherHolidayPage
    Inherits System.Web.UI.Page
    Dim strEmpId As String
    Dim strEmpName As String
    Dim strEmpCode As String

    ''' <summary>
    ''' Kept in ViewState so the last filter survives postbacks, and paging rebinds with it instead
    ''' of rebuilding it from the dropdown.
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
        ' Only a request whose session holds EmpID gets the list; otherwise a startup script sends
        ' the parent window to Default.aspx, so a page shown in a frame moves its host page too.
        If Not (Session("EmpID") Is Nothing) Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()
            Dim sDate As DateTime = DateTime.Now
            ' The current time is written out as text and parsed back with the current culture;
            ' its year preselects the dropdown below.
            Dim datevalue As String = (sDate.ToString())

            Dim dt As DateTime = Convert.ToDateTime(datevalue.ToString())
            Dim result As String = dt.Month.ToString()
            Dim resultyear As String = dt.Year.ToString()

            If (Not IsPostBack) Then
                ' The years must be loaded before SelectedValue is set, because assigning a value
                ' that is not among the items throws.
                LoadYear()
                drpYears.SelectedValue = resultyear
                FilterCondition = ""
                lblHeader.Text = "Other Holiday List"
                FilterCondition = " and year(HolidayDate) = ' " + drpYears.SelectedValue + " ' "
                BindHolidayList(FilterCondition)
            End If
        Else
            ClientScript.RegisterStartupScript(Me.[GetType](), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub


#Region "Methods"

    ''' <summary>
    ''' Fetches the holidays into a new DataSet through EssManagement, passing the filter text and
    ''' the session ID, then binds the grid; on any exception the grid is bound to nothing and a
    ''' browser alert is registered.
    ''' </summary>
    Public Sub BindHolidayList(ByVal FilterCondition As String)
        Try

            Dim ds As DataSet = New DataSet()
            Dim emp As FenreNorLibrary.EssManagement = New FenreNorLibrary.EssManagement()
            emp.GetOtherHolidayList(ds, FilterCondition, Session("ID"))

            grvList.DataSource = ds
            grvList.DataBind()

        Catch ex As Exception
            grvList.DataSource = Nothing
            grvList.DataBind()
            ClientScript.RegisterStartupScript(Me.GetType(), "HolidayLoadError", "<script type='text/javascript'>alert('The holiday list could not be loaded. Please try again later.');</script>")
        End Try
    End Sub

#End Region

#Region "Page Index"

    Protected Sub grvList_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)
        grvList.PageIndex = e.NewPageIndex
        BindHolidayList(FilterCondition)
    End Sub


#End Region

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        ' Any apostrophe in the selected year is doubled before the value goes into the quoted
        ' literal.
        FilterCondition = " and year(HolidayDate) = ' " + drpYears.SelectedValue.Replace("'", "''") + " ' "
        BindHolidayList(FilterCondition)
    End Sub

    Private Sub LoadYear()
        drpYears.Items.Clear()
        ' With current year Y the list runs from Y-10 to Y+39, fifty entries, so the current year
        ' that Page_Load selects is always present.
        Dim iStartYear As Integer = Date.Now().AddYears(-10).Year
        Dim xEndYear As Integer = Date.Now().AddYears(40).Year - 1
        For iYear As Integer = iStartYear To xEndYear
            drpYears.Items.Add(iYear.ToString)
        Next
    End Sub
End Class
