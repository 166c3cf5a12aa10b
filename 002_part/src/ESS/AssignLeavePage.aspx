<%@ Page Language="VB" AutoEventWireup="false" Inherits="AssignLeavePage" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Apply Leave</title></head>
<body>
<form id="form1" runat="server">
<h3>Apply Leave</h3>
<table>
<tr><td>Employee Id</td><td><asp:TextBox ID="txt_EmpCode" runat="server" ReadOnly="true" /><asp:HiddenField ID="hdntxtId" runat="server" /></td></tr>
<tr><td>Name</td><td><asp:TextBox ID="txt_EmpName" runat="server" ReadOnly="true" /></td></tr>
<tr><td>Leave Type</td><td><asp:DropDownList ID="drp_LeaveType" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Leave Balance</td><td><asp:TextBox ID="txt_LeaveBalance" runat="server" ReadOnly="true" /></td></tr>
<tr><td>From Date</td><td><asp:TextBox ID="txt_FromDate" runat="server" /><obout2:Calendar ID="cal_FromDate" runat="server" TextBoxId="txt_FromDate" DateFormat="yyyy/MM/dd" /></td></tr>
<tr><td>To Date</td><td><asp:TextBox ID="txt_ToDate" runat="server" AutoPostBack="true" OnTextChanged="txt_ToDate_TextChanged" /><obout2:Calendar ID="cal_ToDate" runat="server" TextBoxId="txt_ToDate" DateFormat="yyyy/MM/dd" /></td></tr>
<tr><td>Duration</td><td><asp:DropDownList ID="drp_Duration" runat="server">
  <asp:ListItem Value="1">Full Day</asp:ListItem><asp:ListItem Value="0.5">1/2 Day</asp:ListItem>
  <asp:ListItem Value="0.25">1/4 Day</asp:ListItem><asp:ListItem Value="0.75">3/4 day</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>Reason</td><td><asp:TextBox ID="txtReason" runat="server" /></td></tr>
<tr><td>Remarks</td><td><asp:TextBox ID="txt_Remarks" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td>Department Heads</td><td><asp:ListBox ID="lstHeads" runat="server" SelectionMode="Multiple" /></td></tr>
<tr><td></td><td><asp:Button ID="btn_Apply" runat="server" Text="Apply" /></td></tr>
</table>
</form>
</body>
</html>
