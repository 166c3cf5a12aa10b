<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="DeviceList" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc" TagPrefix="oajax" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<table><tr>
<td><asp:Label ID="Label1" runat="server" Text="Device Name" /> <asp:TextBox ID="txtDeviceName" runat="server" /></td>
<td><asp:Label ID="Label2" runat="server" Text="Location" /> <asp:DropDownList ID="drpLocation" runat="server" AutoPostBack="true" /></td>
<td><asp:Label ID="Label5" runat="server" Text="Records" /> <asp:TextBox ID="txtRecordCount" runat="server" Text="1000" /></td>
<td><asp:Label ID="Label4" runat="server" Text="Sort by" /> <asp:DropDownList ID="drpSortBy" runat="server"><asp:ListItem Value="DeviceName" Text="Name" /><asp:ListItem Value="Location" /><asp:ListItem Value="SerialNumber" Text="Serial Number" /><asp:ListItem Value="LastPingTime" Text="Last Ping" /></asp:DropDownList>
<asp:DropDownList ID="drpSort" runat="server"><asp:ListItem Value="ASC" /><asp:ListItem Value="DESC" /></asp:DropDownList></td>
<td><asp:Label ID="Label3" runat="server" Text="Page size" /> <asp:TextBox ID="txtPageSize" runat="server" Text="15" /></td>
<td><asp:Button ID="btnGo" runat="server" Text="Go" /></td>
</tr></table>
<input type="button" value="Auto refresh" onclick="ob_post('UpdateGridAutomatically')" /> <input type="button" value="Stop" onclick="ob_post('CancelUpdateGridAutomatically')" />
<oajax:CallbackPanel ID="cpUpdateTime" runat="server">Updated: <asp:Literal ID="ltUpdateTime" runat="server" /></oajax:CallbackPanel>
<oajax:CallbackPanel ID="cpUpdateGrid" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="true">
<Columns>
<obout:Column DataField="DeviceName" HeaderText="Device Name" />
<obout:Column DataField="SerialNumber" HeaderText="Serial Number" />
<obout:Column DataField="IPAddress" HeaderText="IP Address" />
<obout:Column DataField="Location" HeaderText="Location" />
<obout:Column DataField="Direction" HeaderText="Direction" />
<obout:Column ID="Column12" DataField="LastPingTime" HeaderText="Last Ping" TemplateId="DeviceStatusTemplate" />
<obout:Column DataField="DeviceId" HeaderText="Users" TemplateId="tplViewBtn" />
<obout:Column DataField="DeviceId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="DeviceId" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="DeviceStatusTemplate"><Template><%# If(Container.Value = "", "Never", Container.Value) %></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplViewBtn"><Template><a href='DeviceUserList.aspx?DeviceId=<%# Container.Value %>'>Users</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditDevice.aspx?DeviceId=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditDevice.aspx?DeviceId=<%# Container.Value %>&amp;Command=Delete'>Delete</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</oajax:CallbackPanel>
</asp:Content>
