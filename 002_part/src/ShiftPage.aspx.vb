' Shows shift records inside an iframe, pointing it at SelfshiftPage.aspx for a "Normal User" and
' at AllShiftPage.aspx for every other role. On first load the iframe gets the current month as an
' fdate/Todate range. btnGo_Click later replaces that range with a SpecificMonth value built from
' the selected month and year. A visitor without EmpID in session is sent back to the default page
' by a startup script.
Imports FenreNorWebSDK
Imports System.Web
Imports System.Web.UI
Imports FenreNorLibrary

Public Class ShiftPage
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents lblHeader As System.Web.UI.WebControls.Label
    Protected WithEvents drpYears As System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpMonth As System.Web.UI.WebControls.DropDownList
    Protected WithEvents btnGo As System.Web.UI.WebControls.Button
    Protected WithEvents shiftIframe As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Dim strEmpId, strEmpName As String

    Protected Property FilterCondition() As String
        Get
            Return TryCast(Me.ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            Me.ViewState("FilterCondition") = value
        End Set
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Session("EmpID") Is Nothing Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()
            Dim dtNow = DateTime.Now
            Dim str = dtNow.ToString
            Dim ConvDate1 = Convert.ToDateTime(str.ToString())
            Dim day = ConvDate1.Month
            Dim strCurrentMonth = day.ToString
            Dim strCurrentYear = (ConvDate1.Year).ToString()
            If Not IsPostBack Then
                LoadYear()
                ' These must match item values. LoadYear always includes the current year, and the
                ' month list needs unpadded numbers such as "4", because Integer.ToString adds no
                ' leading zero.
                drpYears.SelectedValue = strCurrentYear
                drpMonth.SelectedValue = strCurrentMonth
                ' Dates are written month first. For month 4, DaysInMonth returns 30, giving fdate
                ' "4/01/Y" and Todate "4/30/Y".
                Dim fdate As String = strCurrentMonth & "/01/" & strCurrentYear
                Dim totaldays = DateTime.DaysInMonth(Convert.ToInt16(strCurrentYear), Convert.ToInt16(strCurrentMonth))
                Dim Todate = strCurrentMonth & "/" & CStr(totaldays) & "/" & strCurrentYear
                If Session("EmpRole").ToString() = "Normal User" Then
                    lblHeader.Text = "My Shifts"
                    shiftIframe.Attributes.Add("src", "SelfshiftPage.aspx?fdate=" & fdate & "&Todate=" & Todate & "")
                Else
                    lblHeader.Text = "Employee Shifts"
                    shiftIframe.Attributes.Add("src", "AllShiftPage.aspx?fdate=" & fdate & "&Todate=" & Todate & "")
                End If
            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub
    Protected Sub btnGo_Click(sender As Object, e As EventArgs)
        ' Uses the month item's displayed text rather than its value, producing a day-month-year
        ' string that starts with "01-".
        Dim strdt As String = "01" & "-" & drpMonth.SelectedItem.Text & "-" & drpYears.SelectedValue
        ' Page_Load has already registered the redirect when the session is gone.
        If Session("EmpRole") Is Nothing Then
            Exit Sub
        End If
        If Session("EmpRole").ToString() = "Normal User" Then
            shiftIframe.Attributes.Add("src", "SelfshiftPage.aspx?SpecificMonth=" & strdt & "")
        Else
            shiftIframe.Attributes.Add("src", "AllShiftPage.aspx?SpecificMonth=" & strdt & "")
        End If
    End Sub
    Private Sub LoadYear()
        drpYears.Items.Clear()
        ' Lists fifty years, from ten before the current year through 39 after it, since
        ' AddYears(40).Year - 1 is the current year plus 39. The current year is therefore always
        ' present for Page_Load to select.
        Dim startYear As Integer = DateTime.Now.AddYears(-10).Year
        Dim endYear As Integer = DateTime.Now.AddYears(40).Year - 1
        For startYear = startYear To endYear
            drpYears.Items.Add(startYear.ToString())
        Next
    End Sub
End Class
