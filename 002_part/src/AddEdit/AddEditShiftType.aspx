<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditShiftType" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Shift Details" /></oem:EasyMenu>
<table>
<tr style="display:none"><td><asp:Label ID="lblShiftId" runat="server" /></td></tr>
<tr><td>Shift Name</td><td><asp:TextBox ID="txtShiftName" runat="server" /></td></tr>
<tr><td>Code</td><td><asp:TextBox ID="txtCode" runat="server" /></td></tr>
<tr><td>Night Shift</td><td><asp:CheckBox ID="chkBxNightShift" runat="server" /></td></tr>
<tr><td>Flex Shift</td><td><asp:CheckBox ID="chkFlexShift" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>In Time</td><td><asp:DropDownList ID="drpInTimeHr" runat="server" />:<asp:DropDownList ID="drpInTimeMin" runat="server" /></td></tr>
<tr><td>Out Time</td><td><asp:DropDownList ID="drpOutTimeHr" runat="server" />:<asp:DropDownList ID="drpOutTimeMin" runat="server" /></td></tr>
<tr><td>Break 1</td><td><asp:CheckBox ID="chkBreak1" runat="server" AutoPostBack="true" /> <asp:DropDownList ID="drpBreak1InTimeHr" runat="server" />:<asp:DropDownList ID="drpBreak1InTimeMin" runat="server" /> to <asp:DropDownList ID="drpBreak1OutTimeHr" runat="server" />:<asp:DropDownList ID="drpBreak1OutTimeMin" runat="server" /></td></tr>
<tr><td>Break 2</td><td><asp:CheckBox ID="chkBreak2" runat="server" AutoPostBack="true" /> <asp:DropDownList ID="drpBreak2InTimeHr" runat="server" />:<asp:DropDownList ID="drpBreak2InTimeMin" runat="server" /> to <asp:DropDownList ID="drpBreak2OutTimeHr" runat="server" />:<asp:DropDownList ID="drpBreak2OutTimeMin" runat="server" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
