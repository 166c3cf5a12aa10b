<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddDeviceOperations" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<script type="text/javascript">function assignEventsToCheckboxes() {}</script>
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Device Operation" /></oem:EasyMenu>
<asp:Label ID="lblOpId" runat="server" Visible="false" />
Operation <asp:DropDownList ID="drpOperationType" runat="server">
<asp:ListItem>--Select--</asp:ListItem><asp:ListItem Value="AddUser" Text="Add users" /><asp:ListItem Value="UpdateUser" Text="Update users" /><asp:ListItem Value="DeleteUser" Text="Delete users" />
<asp:ListItem Value="SetWebServerURL" Text="Set web server URL" /><asp:ListItem Value="SetIpAddress" Text="Set IP address" /><asp:ListItem Value="InvokeEnrolUser" Text="Enrol a user" />
</asp:DropDownList>
<table><tr>
<td><asp:Label ID="Label1" runat="server" Text="Device Name" /> <asp:TextBox ID="txtDeviceName" runat="server" /></td>
<td><asp:Label ID="Label2" runat="server" Text="Location" /> <asp:DropDownList ID="drpLocation" runat="server" /></td>
<td><asp:Button ID="btnGo" runat="server" Text="Go" /></td>
</tr></table>
<obout:Grid ID="Dg_Devices" runat="server" AllowSelection="true" AllowPaging="false">
<Columns>
<obout:Column DataField="DeviceName" HeaderText="Device Name" />
<obout:Column DataField="SerialNumber" HeaderText="Serial Number" />
<obout:Column DataField="Location" HeaderText="Location" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="CheckTemplate"><Template><input type="checkbox" /></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="CheckAllTemplate"><Template><input type="checkbox" /></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
<asp:Button ID="btnFirst" runat="server" Text="First" /> <asp:Button ID="btnPrev" runat="server" Text="Prev" /> <asp:Button ID="btnNext" runat="server" Text="Next" /> <asp:Button ID="btnLast" runat="server" Text="Last" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" /> <asp:Literal ID="lblPage" runat="server" />
<asp:Literal ID="ltlMessage" runat="server" />
<asp:Button ID="btnOK" runat="server" Text="Next" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
