<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="DeviceTransactions" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc" TagPrefix="oajax" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<table><tr>
<td>Device <asp:DropDownList ID="drpDevice" runat="server" AutoPostBack="true" /></td>
<td>Location <asp:DropDownList ID="drpLocation" runat="server" AutoPostBack="true" /></td>
<td>Records <asp:TextBox ID="txtRecordCount" runat="server" Text="5000" /></td>
<td>Page size <asp:TextBox ID="txtPageSize" runat="server" Text="15" /></td>
<td><asp:Button ID="btnFilter" runat="server" Text="Go" /></td>
</tr></table>
<input type="button" value="Auto refresh" onclick="ob_post('UpdateGridAutomatically')" /> <input type="button" value="Stop" onclick="ob_post('CancelUpdateGridAutomatically')" />
<oajax:CallbackPanel ID="cpUpdateTime" runat="server">Updated: <asp:Literal ID="ltUpdateTime" runat="server" /></oajax:CallbackPanel>
<oajax:CallbackPanel ID="cpUpdateGrid" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="true">
<Columns>
<obout:Column DataField="UserId" HeaderText="User Id" />
<obout:Column DataField="EmployeeName" HeaderText="Name" />
<obout:Column DataField="DeviceName" HeaderText="Device" />
<obout:Column DataField="LogDate" HeaderText="Log Date" />
<obout:Column DataField="FunctionCode" HeaderText="Function" />
<obout:Column DataField="DownloadDate" HeaderText="Downloaded" />
</Columns>
</obout:Grid>
</oajax:CallbackPanel>
</asp:Content>
