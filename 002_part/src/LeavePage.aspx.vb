' Lets a signed-in employee pick a date range and see leave entries in an iframe, whose page
' depends on the selected tab: approved, rejected, or anything else as unapproved. On the first
' request, Page_Load fills read-only default dates, from the first of the month to today, and
' shows or hides the employee cells by role. On every signed-in load it restores the tab from the
' hidden selectedID field and points the iframe at the tab page, with a query built by
' BuildTabQuery. btnGo_Click runs after Page_Load on its postback and sets the iframe source again
' from the current dates.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class LeavePage
    Inherits System.Web.UI.Page
    Dim strEmpId As String
    Dim strEmpName As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' The attribute blocks typing in the browser, but the box values still post back and
            ' are read below.
            txt_FromDate.Attributes.Add("Readonly", "True")
            txt_ToDate.Attributes.Add("Readonly", "True")
            ' In March 2024 this builds "2024/3/01", which CDate parses and which is then
            ' formatted as "2024/03/01".
            txt_FromDate.Text = CDate(Now.Year & "/" & Now.Month & "/01").ToString("yyyy/MM/dd")
            txt_ToDate.Text = Now.ToString("yyyy/MM/dd")
        End If
        If Session("EmpID") IsNot Nothing Then
            strEmpId = Session("EmpID").ToString
            strEmpName = Session("EmpName").ToString

            Dim mycurr As String = System.DateTime.Now.ToString()
            Dim Curr As DateTime = Convert.ToDateTime(mycurr.ToString())
            Dim CurrentMonth As String = Curr.Month.ToString()
            Dim CurrentYear As String = Curr.Year.ToString()
            If Not IsPostBack Then
                ' EmpRole must be in session whenever EmpID is, or ToString throws. The comparison
                ' is exact and case-sensitive, so any other role sees the employee cells.
                If Session("EmpRole").ToString = "Normal User" Then
                    lblHeader.Text = "Leave Entries"
                    tdEmp1.Attributes.Add("style", "display:none")
                    tdEmp2.Attributes.Add("style", "display:none")
                    tdEmp3.Attributes.Add("style", "display:none")
                    tdEmp4.Attributes.Add("style", "display:none")
                Else
                    tdEmp1.Attributes.Add("style", "display:inline")
                    tdEmp2.Attributes.Add("style", "display:inline")
                    tdEmp3.Attributes.Add("style", "display:inline")
                    tdEmp4.Attributes.Add("style", "display:inline")
                    lblHeader.Text = "Employee Leave Entries"
                End If
            End If

            ' The hidden field carries the tab chosen on the client; when it is empty, the
            ' Approved tab is the default.
            If selectedID.Value.ToString <> "" Then
                EasymenuTabStrip.SelectedItemId = selectedID.Value.ToString()
            Else
                EasymenuTabStrip.SelectedItemId = "ApprovedLeave"
            End If

            Dim fdate As String = txt_FromDate.Text
            Dim Tdate As String = txt_ToDate.Text
            If EasymenuTabStrip.SelectedItemId = "ApprovedLeave" Then
                tabIframe.Attributes.Add("src", "ApprovedLeave.aspx" & BuildTabQuery(fdate, Tdate))
            ElseIf EasymenuTabStrip.SelectedItemId = "RejectedLeave" Then
                tabIframe.Attributes.Add("src", "RejectedLeave.aspx" & BuildTabQuery(fdate, Tdate))
            Else
                tabIframe.Attributes.Add("src", "UnapprovedLeave.aspx" & BuildTabQuery(fdate, Tdate))
            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub


    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        Dim fdate As String = txt_FromDate.Text
        Dim Tdate As String = txt_ToDate.Text
        If EasymenuTabStrip.SelectedItemId = "ApprovedLeave" Then
            tabIframe.Attributes.Add("src", "ApprovedLeave.aspx" & BuildTabQuery(fdate, Tdate))
        ElseIf EasymenuTabStrip.SelectedItemId = "RejectedLeave" Then
            tabIframe.Attributes.Add("src", "RejectedLeave.aspx" & BuildTabQuery(fdate, Tdate))
        Else
            tabIframe.Attributes.Add("src", "UnapprovedLeave.aspx" & BuildTabQuery(fdate, Tdate))
        End If
    End Sub

    ''' <summary>
    ''' Each value is URL-encoded, so "2024/03/01" becomes "2024%2f03%2f01". Empty employee boxes
    ''' still give "&amp;EId=&amp;EName=".
    ''' </summary>
    Private Function BuildTabQuery(ByVal fdate As String, ByVal Tdate As String) As String
        Return "?fdate=" & HttpUtility.UrlEncode(fdate) & "&Todate=" & HttpUtility.UrlEncode(Tdate) & "&EId=" & HttpUtility.UrlEncode(txtEmpId.Text) & "&EName=" & HttpUtility.UrlEncode(txtEmpName.Text)
    End Function
End Class
