Partial Public Class MasterSettings

    '''<summary>
    '''MasterSettingsMenu1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MasterSettingsMenu1 As Global.AddEdit_MasterSettings

    '''<summary>
    '''lblShiftId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShiftId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtShiftName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtShiftName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkBxNightShift control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkBxNightShift As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkFlexShift control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkFlexShift As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''drpInTimeHr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpInTimeHr As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpInTimeMin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpInTimeMin As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpOutTimeHr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpOutTimeHr As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpOutTimeMin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpOutTimeMin As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''chkBreak1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkBreak1 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''drpBreak1InTimeHr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpBreak1InTimeHr As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpBreak1InTimeMin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpBreak1InTimeMin As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpBreak1OutTimeHr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpBreak1OutTimeHr As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpBreak1OutTimeMin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpBreak1OutTimeMin As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''chkBreak2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkBreak2 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''drpBreak2InTimeHr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpBreak2InTimeHr As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpBreak2InTimeMin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpBreak2InTimeMin As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpBreak2OutTimeHr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpBreak2OutTimeHr As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drpBreak2OutTimeMin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents drpBreak2OutTimeMin As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ltlMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ltlMessage As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''btnShiftSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnShiftSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''DefaultShifts control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DefaultShifts As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''lblAttendanceRuleId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAttendanceRuleId As Global.System.Web.UI.WebControls.Label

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
    '''ltlMessage0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ltlMessage0 As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''btnAttRulesSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAttRulesSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''DefaultAttRules control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DefaultAttRules As Global.System.Web.UI.HtmlControls.HtmlTable

End Class
