<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="SaveDeviceOperations" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Device Operation" /></oem:EasyMenu>
<asp:Label ID="lblOpId" runat="server" Visible="false" />
<p>Operation: <asp:Label ID="lblOpName" runat="server" /> <asp:Label ID="lblOperationType" runat="server" /></p>
<table>
<tr id="trUserId" runat="server"><td>User Id</td><td><asp:TextBox ID="txtUserId" runat="server" /></td></tr>
<tr id="trGroupId" runat="server"><td>Group Id</td><td><asp:TextBox ID="txtGroupId" runat="server" Text="1" /></td></tr>
<tr id="trAuthMode" runat="server"><td>Authentication</td><td><asp:DropDownList ID="drpAuthMode" runat="server"><asp:ListItem Value="" Text="As the employee" /><asp:ListItem>Card/Finger/Face</asp:ListItem><asp:ListItem>Card</asp:ListItem><asp:ListItem>Finger</asp:ListItem><asp:ListItem>Face</asp:ListItem></asp:DropDownList></td></tr>
<tr id="trAccessLevel" runat="server"><td>Access Level</td><td><asp:DropDownList ID="drpAccessLevel" runat="server"><asp:ListItem Value="U" Text="User" /><asp:ListItem Value="A" Text="Admin" /></asp:DropDownList></td></tr>
<tr id="trExpiryDate" runat="server"><td>Expiry Date</td><td><asp:TextBox ID="txtExpiryDate" runat="server" /><obout2:Calendar ID="calExpiryDate" runat="server" TextBoxId="txtExpiryDate" DateFormat="yyyy-MM-dd" /> <asp:CheckBox ID="chkFpSelection" runat="server" Text="With fingerprints" /></td></tr>
<tr id="trWebURL" runat="server"><td>Web Server URL</td><td><asp:TextBox ID="txtWebURL" runat="server" /></td></tr>
<tr id="trIpAddress" runat="server"><td>IP Address</td><td><asp:TextBox ID="txtIpAddress" runat="server" /></td></tr>
<tr id="trIpAddressMask" runat="server"><td>Subnet Mask</td><td><asp:TextBox ID="txtMask" runat="server" /></td></tr>
<tr id="trIpAddressGateway" runat="server"><td>Gateway</td><td><asp:TextBox ID="txtGateway" runat="server" /></td></tr>
<tr id="trEnroll" runat="server"><td>Enrol</td><td><asp:RadioButton ID="rdbFingerprint" runat="server" GroupName="enrol" Text="Fingerprint" Checked="true" /> <asp:RadioButton ID="rdbFace" runat="server" GroupName="enrol" Text="Face" /></td></tr>
<tr id="trStatus" runat="server" visible="false"><td>Status</td><td><asp:TextBox ID="txtStatus" runat="server" /></td></tr>
<tr id="trCreatedDate" runat="server" visible="false"><td>Created</td><td><asp:Label ID="lblCreatedDt" runat="server" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" />
<asp:Button ID="btnOK" runat="server" Text="Save" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
