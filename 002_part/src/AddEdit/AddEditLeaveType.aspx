<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditLeaveType" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Leave Type Details" /></oem:EasyMenu>
<table>
<tr style="display:none"><td><asp:Label ID="lblLeaveTypeId" runat="server" /></td></tr>
<tr><td>Code</td><td><asp:TextBox ID="txtCode" runat="server" /></td></tr>
<tr><td>Leave Type</td><td><asp:TextBox ID="txtLeaveType" runat="server" /></td></tr>
<tr><td>Yearly Limit</td><td><asp:TextBox ID="txtYearlyLimit" runat="server" /></td></tr>
<tr><td>Carry Forward Limit</td><td><asp:TextBox ID="txtCarryForwardLimit" runat="server" /></td></tr>
<tr><td>Paid Leave</td><td><asp:CheckBox ID="chkBxPaidLeave" runat="server" /></td></tr>
<tr><td>Description</td><td><asp:TextBox ID="txtDescription" runat="server" TextMode="MultiLine" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
