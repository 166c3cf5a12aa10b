<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="LiveTransactionsParameters" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Live Transactions" /></oem:EasyMenu>
<table>
<tr><td>Device</td><td><asp:DropDownList ID="drpDevice" runat="server" /></td></tr>
<tr><td>Records</td><td><asp:TextBox ID="txtRecordCount" runat="server" /></td></tr>
<tr><td>Location</td><td><asp:DropDownList ID="drpLocation" runat="server" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" />
<asp:Button ID="btnGo" runat="server" Text="Go" />
</asp:Content>
