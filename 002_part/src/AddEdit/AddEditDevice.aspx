<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditDevice" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Device Details" /></oem:EasyMenu>
<asp:Label ID="lblDevId" runat="server" Visible="false" />
<table>
<tr><td>Device Name</td><td><asp:TextBox ID="txtDeviceName" runat="server" /></td></tr>
<tr><td>IP Address</td><td><asp:TextBox ID="txtIpAddress" runat="server" /></td></tr>
<tr><td>Serial Number</td><td><asp:TextBox ID="txtSerialNumber" runat="server" /></td></tr>
<tr><td>Communication Password</td><td><asp:TextBox ID="txtCommPwd" runat="server" /></td></tr>
<tr><td>Location</td><td><asp:TextBox ID="txtLocation" runat="server" /></td></tr>
<tr><td>Direction</td><td><asp:DropDownList ID="drpDirection" runat="server"><asp:ListItem Value="" Text="" /><asp:ListItem Value="In" /><asp:ListItem Value="Out" /><asp:ListItem Value="In/Out" /></asp:DropDownList></td></tr>
<tr><td>Ping Delay (seconds)</td><td><asp:TextBox ID="txtPingDelay" runat="server" Text="10" /></td></tr>
<tr><td>Transaction Timestamp</td><td><asp:TextBox ID="txtTransTime" runat="server" /><obout2:Calendar ID="calTransTime" runat="server" TextBoxId="txtTransTime" DateFormat="yyyy-MM-dd HH:mm:ss" /></td></tr>
<tr><td>User Timestamp</td><td><asp:TextBox ID="txtUserTime" runat="server" /><obout2:Calendar ID="calUserTime" runat="server" TextBoxId="txtUserTime" DateFormat="yyyy-MM-dd HH:mm:ss" /></td></tr>
<tr><td>Delete Timestamp</td><td><asp:TextBox ID="txtDeleteTime" runat="server" /><obout2:Calendar ID="calDeleteTime" runat="server" TextBoxId="txtDeleteTime" DateFormat="yyyy-MM-dd HH:mm:ss" /></td></tr>
<tr><td>Time Zone Difference (minutes)</td><td><asp:TextBox ID="txtTimeZobeDiff" runat="server" Text="0" /></td></tr>
<tr><td>Attendance Device</td><td><asp:CheckBox ID="chkAttendanceDevice" runat="server" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
