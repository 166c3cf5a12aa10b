<%@ Page Language="VB" AutoEventWireup="false" Inherits="LeavePage" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Leave</title></head>
<body>
<form id="form1" runat="server">
<h3><asp:Label ID="lblHeader" runat="server" /></h3>
<table><tr>
<td id="tdEmp1" runat="server">Employee Id</td><td id="tdEmp2" runat="server"><asp:TextBox ID="txtEmpId" runat="server" /></td>
<td id="tdEmp3" runat="server">Name</td><td id="tdEmp4" runat="server"><asp:TextBox ID="txtEmpName" runat="server" /></td>
<td>From</td><td><asp:TextBox ID="txt_FromDate" runat="server" /><obout2:Calendar ID="cal_FromDate" runat="server" TextBoxId="txt_FromDate" DateFormat="yyyy/MM/dd" /></td>
<td>To</td><td><asp:TextBox ID="txt_ToDate" runat="server" /><obout2:Calendar ID="Calendar1" runat="server" TextBoxId="txt_ToDate" DateFormat="yyyy/MM/dd" /></td>
<td><asp:Button ID="btnGo" runat="server" Text="Go" /></td>
</tr></table>
<asp:HiddenField ID="selectedID" runat="server" />
<oem:EasyMenu ID="EasymenuTabStrip" runat="server">
  <oem:MenuItem ID="ApprovedLeave" runat="server" Text="Approved" OnClientClick="document.getElementById('selectedID').value='ApprovedLeave'" />
  <oem:MenuItem ID="UnapprovedLeave" runat="server" Text="Unapproved" OnClientClick="document.getElementById('selectedID').value='UnapprovedLeave'" />
  <oem:MenuItem ID="RejectedLeave" runat="server" Text="Rejected" OnClientClick="document.getElementById('selectedID').value='RejectedLeave'" />
</oem:EasyMenu>
<iframe id="tabIframe" runat="server" width="100%" height="500" frameborder="0"></iframe>
</form>
</body>
</html>
