<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ChangePassword" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Change Password" /></oem:EasyMenu>
<table>
<tr><td>New Password</td><td><asp:TextBox ID="txtNewPassword" runat="server" TextMode="Password" /></td></tr>
<tr><td>Confirm Password</td><td><asp:TextBox ID="txtConfirmPassword" runat="server" TextMode="Password" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button ID="btnOK" runat="server" Text="Save" /></td></tr>
</table>
</asp:Content>
