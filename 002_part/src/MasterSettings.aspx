<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="MasterSettings" %>
<%@ Register TagPrefix="uc" TagName="MasterSettingsMenu" Src="~/AddEdit/MasterSettings.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:MasterSettingsMenu ID="MasterSettingsMenu1" runat="server" />
<table id="DefaultShifts" runat="server">
<tr style="display:none"><td><asp:Label ID="lblShiftId" runat="server" /></td></tr>
<tr><td>Shift Name</td><td><asp:TextBox ID="txtShiftName" runat="server" /></td></tr>
<tr><td>Code</td><td><asp:TextBox ID="txtCode" runat="server" /></td></tr>
<tr><td>Night Shift</td><td><asp:CheckBox ID="chkBxNightShift" runat="server" /></td></tr>
<tr><td>Flex Shift</td><td><asp:CheckBox ID="chkFlexShift" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>In Time</td><td><asp:DropDownList ID="drpInTimeHr" runat="server" />:<asp:DropDownList ID="drpInTimeMin" runat="server" /></td></tr>
<tr><td>Out Time</td><td><asp:DropDownList ID="drpOutTimeHr" runat="server" />:<asp:DropDownList ID="drpOutTimeMin" runat="server" /></td></tr>
<tr><td>Break 1</td><td><asp:CheckBox ID="chkBreak1" runat="server" AutoPostBack="true" /> <asp:DropDownList ID="drpBreak1InTimeHr" runat="server" />:<asp:DropDownList ID="drpBreak1InTimeMin" runat="server" /> to <asp:DropDownList ID="drpBreak1OutTimeHr" runat="server" />:<asp:DropDownList ID="drpBreak1OutTimeMin" runat="server" /></td></tr>
<tr><td>Break 2</td><td><asp:CheckBox ID="chkBreak2" runat="server" AutoPostBack="true" /> <asp:DropDownList ID="drpBreak2InTimeHr" runat="server" />:<asp:DropDownList ID="drpBreak2InTimeMin" runat="server" /> to <asp:DropDownList ID="drpBreak2OutTimeHr" runat="server" />:<asp:DropDownList ID="drpBreak2OutTimeMin" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage" runat="server" /><br /><asp:Button ID="btnShiftSave" runat="server" Text="Save" /></td></tr>
</table>
<table id="DefaultAttRules" runat="server">
<tr style="display:none"><td><asp:Label ID="lblAttendanceRuleId" runat="server" /></td></tr>
<tr><td>Formula</td><td><asp:DropDownList ID="ddlFormula" runat="server" AutoPostBack="true"><asp:ListItem>First and Last Punch</asp:ListItem><asp:ListItem>Flex Punch</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>Late Coming Grace Time (minutes)</td><td><asp:TextBox ID="txtLateGrace" runat="server" /></td></tr>
<tr><td>Early Going Grace Time (minutes)</td><td><asp:TextBox ID="txtEarlyGrace" runat="server" /></td></tr>
<tr><td>Half Day if work under (minutes)</td><td><asp:TextBox ID="txtHalfDayTime" runat="server" /></td></tr>
<tr><td>Absent if work under (minutes)</td><td><asp:TextBox ID="txtFullDayTime" runat="server" /></td></tr>
<tr><td>Weekly Off 1</td><td><asp:DropDownList ID="ddlWeeklyOff1" runat="server"><asp:ListItem>None</asp:ListItem><asp:ListItem>Sunday</asp:ListItem><asp:ListItem>Monday</asp:ListItem><asp:ListItem>Tuesday</asp:ListItem><asp:ListItem>Wednesday</asp:ListItem><asp:ListItem>Thursday</asp:ListItem><asp:ListItem>Friday</asp:ListItem><asp:ListItem>Saturday</asp:ListItem></asp:DropDownList> Weeks 1<asp:CheckBox ID="chkW1C1" runat="server" /> 2<asp:CheckBox ID="chkW1C2" runat="server" /> 3<asp:CheckBox ID="chkW1C3" runat="server" /> 4<asp:CheckBox ID="chkW1C4" runat="server" /> 5<asp:CheckBox ID="chkW1C5" runat="server" /> </td></tr>
<tr><td>Weekly Off 2</td><td><asp:DropDownList ID="ddlWeeklyOff2" runat="server"><asp:ListItem>None</asp:ListItem><asp:ListItem>Sunday</asp:ListItem><asp:ListItem>Monday</asp:ListItem><asp:ListItem>Tuesday</asp:ListItem><asp:ListItem>Wednesday</asp:ListItem><asp:ListItem>Thursday</asp:ListItem><asp:ListItem>Friday</asp:ListItem><asp:ListItem>Saturday</asp:ListItem></asp:DropDownList> Weeks 1<asp:CheckBox ID="chkW2C1" runat="server" /> 2<asp:CheckBox ID="chkW2C2" runat="server" /> 3<asp:CheckBox ID="chkW2C3" runat="server" /> 4<asp:CheckBox ID="chkW2C4" runat="server" /> 5<asp:CheckBox ID="chkW2C5" runat="server" /> </td></tr>
<tr><td>Weekly Half Day</td><td><asp:DropDownList ID="ddlWeeklyHalfDay" runat="server"><asp:ListItem>None</asp:ListItem><asp:ListItem>Sunday</asp:ListItem><asp:ListItem>Monday</asp:ListItem><asp:ListItem>Tuesday</asp:ListItem><asp:ListItem>Wednesday</asp:ListItem><asp:ListItem>Thursday</asp:ListItem><asp:ListItem>Friday</asp:ListItem><asp:ListItem>Saturday</asp:ListItem></asp:DropDownList> Weeks 1<asp:CheckBox ID="chkWHD1" runat="server" /> 2<asp:CheckBox ID="chkWHD2" runat="server" /> 3<asp:CheckBox ID="chkWHD3" runat="server" /> 4<asp:CheckBox ID="chkWHD4" runat="server" /> 5<asp:CheckBox ID="chkWHD5" runat="server" /> </td></tr>
<tr><td>Deduct Break Hours</td><td><asp:CheckBox ID="chkDeductBreakHrs" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage0" runat="server" /><br /><asp:Button ID="btnAttRulesSave" runat="server" Text="Save" /></td></tr>
</table>
</asp:Content>
