Partial Public Class HeaderFooter

    '''<summary>
    '''Head1 control.
    '''</summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''lblHeader control.
    '''</summary>
    Protected WithEvents lblHeader As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''drpCompany control.
    '''</summary>
    Protected WithEvents drpCompany As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpDept control.
    '''</summary>
    Protected WithEvents drpDept As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''MainMenuItem control.
    '''</summary>
    Protected WithEvents MainMenuItem As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''A1 control.
    '''</summary>
    Protected WithEvents A1 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''trmyprofile control.
    '''</summary>
    Protected WithEvents trmyprofile As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''A9 control.
    '''</summary>
    Protected WithEvents A9 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''trallProfile control.
    '''</summary>
    Protected WithEvents trallProfile As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''Leave control.
    '''</summary>
    Protected WithEvents Leave As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''A14 control.
    '''</summary>
    Protected WithEvents A14 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''A11 control.
    '''</summary>
    Protected WithEvents A11 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''trapplyleave control.
    '''</summary>
    Protected WithEvents trapplyleave As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''A3 control.
    '''</summary>
    Protected WithEvents A3 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''A2 control.
    '''</summary>
    Protected WithEvents A2 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''trapplyOD control.
    '''</summary>
    Protected WithEvents trapplyOD As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''A4 control.
    '''</summary>
    Protected WithEvents A4 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''A13 control.
    '''</summary>
    Protected WithEvents A13 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''A6 control.
    '''</summary>
    Protected WithEvents A6 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''A5 control.
    '''</summary>
    Protected WithEvents A5 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''trapplyShift control.
    '''</summary>
    Protected WithEvents trapplyShift As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''A12 control.
    '''</summary>
    Protected WithEvents A12 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''A7 control.
    '''</summary>
    Protected WithEvents A7 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''trPayslip control.
    '''</summary>
    Protected WithEvents trPayslip As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''A8 control.
    '''</summary>
    Protected WithEvents A8 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''trCompDocuments control.
    '''</summary>
    Protected WithEvents trCompDocuments As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''A10 control.
    '''</summary>
    Protected WithEvents A10 As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''ContentPlaceHolder1 control.
    '''</summary>
    Protected WithEvents ContentPlaceHolder1 As Global.System.Web.UI.WebControls.ContentPlaceHolder

    '''<summary>
    '''Table1 control.
    '''</summary>
    Protected WithEvents Table1 As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''hdnurl control.
    '''</summary>
    Protected WithEvents hdnurl As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
