' Shows a person's outdoor entries on one page with a date range and tabs, loading the chosen list
' into an iframe. On the first request the range defaults to the first of the current month
' through today. If the session has no employee, the parent window is sent to Default.aspx. The
' role decides whether the employee filter cells are shown. Both the load and the Go button build
' the iframe URL from the selected tab, the dates and the employee fields.
Imports System.Data.SqlClient
Imports OboutInc.EasyMenu_Pro

Public Class ODPage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Filled from session on each request that has an employee id.
    ''' </summary>
    Dim strEmpId As String
    Dim strEmpName As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' Set only on the first request. The date boxes become read-only in the browser.
            txt_FromDate.Attributes.Add("Readonly", "True")
            txt_ToDate.Attributes.Add("Readonly", "True")
            ' Composes year/month/01 and reformats it as yyyy/MM/dd, so month 3 becomes .../03/01.
            txt_FromDate.Text = CDate(Now.Year & "/" & Now.Month & "/01").ToString("yyyy/MM/dd")
            txt_ToDate.Text = (Now.ToString("yyyy/MM/dd"))
        End If

        If Not Session("EmpID") Is Nothing Then
            strEmpId = Session("EmpID").ToString()
            ' EmpName is expected whenever EmpID is set, since ToString on Nothing would throw.
            strEmpName = Session("EmpName").ToString()

            Dim currentDate = DateTime.Now.ToString()
            Dim dt = Convert.ToDateTime(currentDate.ToString())
            Dim Month = dt.Month.ToString()
            Dim year = dt.Year.ToString()
            If Not Page.IsPostBack Then
                ' Runs only on the first request. "Normal User" hides the four employee filter
                ' cells, and every other role shows them.
                If (Session("EmpRole").ToString() = "Normal User") Then
                    lblHeader.Text = "OutDoor Entries"

                    tdEmp1.Attributes.Add("style", "display:none")
                    tdEmp2.Attributes.Add("style", "display:none")
                    tdEmp3.Attributes.Add("style", "display:none")
                    tdEmp4.Attributes.Add("style", "display:none")

                Else
                    tdEmp1.Attributes.Add("style", "display:inline")
                    tdEmp2.Attributes.Add("style", "display:inline")
                    tdEmp3.Attributes.Add("style", "display:inline")
                    tdEmp4.Attributes.Add("style", "display:inline")
                    lblHeader.Text = "Employee OutDoor Entries"
                End If
            End If

            ' The hidden selectedID field carries the tab chosen on the client across postbacks.
            ' If it is empty, the tab falls back to ApprovedOD.
            If selectedID.Value.ToString() <> "" Then
                EasymenuTabStrip.SelectedItemId = selectedID.Value.ToString()
            Else
                EasymenuTabStrip.SelectedItemId = "ApprovedOD"
            End If
            Dim fdate, tdate As String
            fdate = txt_FromDate.Text
            tdate = txt_ToDate.Text
            ' Any tab id other than ApprovedOD or RejectedOD loads UnapprovedOD. Every query value
            ' is URL-encoded.
            If EasymenuTabStrip.SelectedItemId = "ApprovedOD" Then
                tabIframe.Attributes.Add("src", "ApprovedOD.aspx?fdate=" & Server.UrlEncode(fdate) & "&Todate=" & Server.UrlEncode(tdate) & "&EId=" & Server.UrlEncode(txtEmpId.Text) & "&EName=" & Server.UrlEncode(txtEmpName.Text) & "")
            ElseIf EasymenuTabStrip.SelectedItemId = "RejectedOD" Then
                tabIframe.Attributes.Add("src", "RejectedOD.aspx?fdate=" & Server.UrlEncode(fdate) & "&Todate=" & Server.UrlEncode(tdate) & "&EId=" & Server.UrlEncode(txtEmpId.Text) & "&EName=" & Server.UrlEncode(txtEmpName.Text) & "")
            Else
                tabIframe.Attributes.Add("src", "UnapprovedOD.aspx?fdate=" & Server.UrlEncode(fdate) & "&Todate=" & Server.UrlEncode(tdate) & "&EId=" & Server.UrlEncode(txtEmpId.Text) & "&EName=" & Server.UrlEncode(txtEmpName.Text) & "")

            End If
        Else
            ' Changes the parent window's location, so when this page sits in a frame the outer
            ' page navigates too.
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub
    '''''''''''' Go Button Functionality for getting the Selected Months Values
    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' Page_Load has already set src from these same posted values. Adding the key again
        ' replaces that value with the same tab choice.
        Dim fdate, tdate As String
        fdate = txt_FromDate.Text
        tdate = txt_ToDate.Text
        If EasymenuTabStrip.SelectedItemId = "ApprovedOD" Then
            tabIframe.Attributes.Add("src", "ApprovedOD.aspx?fdate=" & Server.UrlEncode(fdate) & "&Todate=" & Server.UrlEncode(tdate) & "&EId=" & Server.UrlEncode(txtEmpId.Text) & "&EName=" & Server.UrlEncode(txtEmpName.Text) & "")

        ElseIf EasymenuTabStrip.SelectedItemId = "RejectedOD" Then
            tabIframe.Attributes.Add("src", "RejectedOD.aspx?fdate=" & Server.UrlEncode(fdate) & "&Todate=" & Server.UrlEncode(tdate) & "&EId=" & Server.UrlEncode(txtEmpId.Text) & "&EName=" & Server.UrlEncode(txtEmpName.Text) & "")
        Else
            tabIframe.Attributes.Add("src", "UnapprovedOD.aspx?fdate=" & Server.UrlEncode(fdate) & "&Todate=" & Server.UrlEncode(tdate) & "&EId=" & Server.UrlEncode(txtEmpId.Text) & "&EName=" & Server.UrlEncode(txtEmpName.Text) & "")

        End If

    End Sub
End Class
