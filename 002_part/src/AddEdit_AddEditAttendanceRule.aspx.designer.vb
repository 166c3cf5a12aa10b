Option Strict On
Option Explicit On


Partial Public Class AddEdit_AddEditAttendanceRule
    
    '''<summary>
    '''item1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents item1 As Global.OboutInc.EasyMenu_Pro.MenuItem
    
    '''<summary>
    '''EasymenuTabStrip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents EasymenuTabStrip As Global.OboutInc.EasyMenu_Pro.EasyMenu
    
    '''<summary>
    '''lblAttendanceRuleId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAttendanceRuleId As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''txtAttendanceRule control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAttendanceRule As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''ddlFormula control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlFormula As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''txtLateGrace control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtLateGrace As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''txtEarlyGrace control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEarlyGrace As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''txtHalfDayTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtHalfDayTime As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''txtFullDayTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtFullDayTime As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''ddlWeeklyOff1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlWeeklyOff1 As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''chkW1C1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW1C1 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkW1C2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW1C2 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkW1C3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW1C3 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkW1C4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW1C4 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkW1C5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW1C5 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''ddlWeeklyOff2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlWeeklyOff2 As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''chkW2C1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW2C1 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkW2C2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW2C2 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkW2C3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW2C3 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkW2C4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW2C4 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkW2C5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkW2C5 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''ddlWeeklyHalfDay control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlWeeklyHalfDay As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''chkWHD1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkWHD1 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkWHD2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkWHD2 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkWHD3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkWHD3 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkWHD4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkWHD4 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkWHD5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkWHD5 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''chkDeductBreakHrs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkDeductBreakHrs As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''ltlMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ltlMessage As Global.System.Web.UI.WebControls.Literal
    
    '''<summary>
    '''btnOK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnOK As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''btnBack control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button
End Class
