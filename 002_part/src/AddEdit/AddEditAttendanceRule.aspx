<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditAttendanceRule" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Attendance Rule Details" /></oem:EasyMenu>
<table>
<tr style="display:none"><td><asp:Label ID="lblAttendanceRuleId" runat="server" /></td></tr>
<tr><td>Attendance Rule</td><td><asp:TextBox ID="txtAttendanceRule" runat="server" /></td></tr>
<tr><td>Formula</td><td><asp:DropDownList ID="ddlFormula" runat="server" AutoPostBack="true"><asp:ListItem>First and Last Punch</asp:ListItem><asp:ListItem>Flex Punch</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>Late Coming Grace Time (minutes)</td><td><asp:TextBox ID="txtLateGrace" runat="server" /></td></tr>
<tr><td>Early Going Grace Time (minutes)</td><td><asp:TextBox ID="txtEarlyGrace" runat="server" /></td></tr>
<tr><td>Half Day if work under (minutes)</td><td><asp:TextBox ID="txtHalfDayTime" runat="server" /></td></tr>
<tr><td>Absent if work under (minutes)</td><td><asp:TextBox ID="txtFullDayTime" runat="server" /></td></tr>
<tr><td>Weekly Off 1</td><td><asp:DropDownList ID="ddlWeeklyOff1" runat="server"><asp:ListItem>None</asp:ListItem><asp:ListItem>Sunday</asp:ListItem><asp:ListItem>Monday</asp:ListItem><asp:ListItem>Tuesday</asp:ListItem><asp:ListItem>Wednesday</asp:ListItem><asp:ListItem>Thursday</asp:ListItem><asp:ListItem>Friday</asp:ListItem><asp:ListItem>Saturday</asp:ListItem></asp:DropDownList> Weeks 1<asp:CheckBox ID="chkW1C1" runat="server" /> 2<asp:CheckBox ID="chkW1C2" runat="server" /> 3<asp:CheckBox ID="chkW1C3" runat="server" /> 4<asp:CheckBox ID="chkW1C4" runat="server" /> 5<asp:CheckBox ID="chkW1C5" runat="server" /> </td></tr>
<tr><td>Weekly Off 2</td><td><asp:DropDownList ID="ddlWeeklyOff2" runat="server"><asp:ListItem>None</asp:ListItem><asp:ListItem>Sunday</asp:ListItem><asp:ListItem>Monday</asp:ListItem><asp:ListItem>Tuesday</asp:ListItem><asp:ListItem>Wednesday</asp:ListItem><asp:ListItem>Thursday</asp:ListItem><asp:ListItem>Friday</asp:ListItem><asp:ListItem>Saturday</asp:ListItem></asp:DropDownList> Weeks 1<asp:CheckBox ID="chkW2C1" runat="server" /> 2<asp:CheckBox ID="chkW2C2" runat="server" /> 3<asp:CheckBox ID="chkW2C3" runat="server" /> 4<asp:CheckBox ID="chkW2C4" runat="server" /> 5<asp:CheckBox ID="chkW2C5" runat="server" /> </td></tr>
<tr><td>Weekly Half Day</td><td><asp:DropDownList ID="ddlWeeklyHalfDay" runat="server"><asp:ListItem>None</asp:ListItem><asp:ListItem>Sunday</asp:ListItem><asp:ListItem>Monday</asp:ListItem><asp:ListItem>Tuesday</asp:ListItem><asp:ListItem>Wednesday</asp:ListItem><asp:ListItem>Thursday</asp:ListItem><asp:ListItem>Friday</asp:ListItem><asp:ListItem>Saturday</asp:ListItem></asp:DropDownList> Weeks 1<asp:CheckBox ID="chkWHD1" runat="server" /> 2<asp:CheckBox ID="chkWHD2" runat="server" /> 3<asp:CheckBox ID="chkWHD3" runat="server" /> 4<asp:CheckBox ID="chkWHD4" runat="server" /> 5<asp:CheckBox ID="chkWHD5" runat="server" /> </td></tr>
<tr><td>Deduct Break Hours</td><td><asp:CheckBox ID="chkDeductBreakHrs" runat="server" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
