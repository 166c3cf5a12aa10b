''' <summary>
''' Declares a page with a company id label, company name and description boxes, a message literal
''' and OK and Back buttons. btnOK_Click has no body, so clicking OK only posts the page back and
''' changes nothing.
''' </summary>
Public Class AddEdit_employee_AddEditEmployeePunchRecord
    Inherits System.Web.UI.Page

    Protected WithEvents item1 As Global.OboutInc.EasyMenu_Pro.MenuItem
    Protected WithEvents EasymenuTabStrip As Global.OboutInc.EasyMenu_Pro.EasyMenu
    Protected WithEvents lblCompanyId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtCompanyName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtDescription As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ltlMessage As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents btnOK As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
    End Sub

End Class
