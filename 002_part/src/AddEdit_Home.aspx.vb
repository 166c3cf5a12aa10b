' Redirects every request straight to the home page.
Partial Public Class AddEdit_Home
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Redirect("~/Home.aspx")
    End Sub

End Class
