<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="DeviceOperations" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc" TagPrefix="oajax" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<table><tr>
<td>Device <asp:DropDownList ID="drpDevice" runat="server" AutoPostBack="true" /></td>
<td>Location <asp:DropDownList ID="drpLocation" runat="server" AutoPostBack="true" /></td>
<td>Records <asp:TextBox ID="txtRecordCount" runat="server" Text="1000" /></td>
<td>Page size <asp:TextBox ID="txtPageSize" runat="server" Text="15" /></td>
<td><asp:Button ID="btnGo" runat="server" Text="Go" /></td>
</tr></table>
<input type="button" id="btnStart" runat="server" value="Auto refresh" onclick="ob_post('UpdateGridAutomatically')" /> <input type="button" value="Stop" onclick="ob_post('CancelUpdateGridAutomatically')" />
<oajax:CallbackPanel ID="cpUpdateTime" runat="server">Updated: <asp:Literal ID="ltUpdateTime" runat="server" /></oajax:CallbackPanel>
<oajax:CallbackPanel ID="cpUpdateGrid" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="true">
<Columns>
<obout:Column DataField="OpId" HeaderText="Id" />
<obout:Column DataField="DeviceName" HeaderText="Device" />
<obout:Column DataField="OpName" HeaderText="Operation" />
<obout:Column DataField="OpStatus" HeaderText="Status" />
<obout:Column DataField="CreatedDate" HeaderText="Created" />
<obout:Column DataField="UpdatedDate" HeaderText="Updated" />
<obout:Column DataField="OpId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="OpId" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditDeviceOperation.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditDeviceOperation.aspx?Code=<%# Container.Value %>&amp;Command=Delete'>Delete</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</oajax:CallbackPanel>
</asp:Content>
