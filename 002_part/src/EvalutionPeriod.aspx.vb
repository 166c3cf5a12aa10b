Partial Class Admin_EvalutionPeriod
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not (IsPostBack)) Then
            ' The first query-string value, whatever its key, is shown as the number of days left.
            Dim valDays As String = Request.QueryString(0)
            lbl_Evalution.Text = "Trial period will be expired in " & valDays & " days."
            wnd_EvalutionPeriodMessageWindow.Visible = True
            ' Visible lets the window render, and VisibleOnLoad opens it as soon as the page
            ' loads.
            wnd_EvalutionPeriodMessageWindow.VisibleOnLoad = True
        End If
    End Sub

    Protected Sub btn_EvalutionOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_EvalutionOk.Click
        Response.Redirect("~/Main.aspx")
    End Sub
End Class
