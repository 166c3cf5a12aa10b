<%@ Page Language="VB" AutoEventWireup="false" Inherits="ApplyOD" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Apply On Duty</title></head>
<body>
<form id="form1" runat="server">
<h3>Apply On Duty</h3>
<table>
<tr><td>Employee Id</td><td><asp:TextBox ID="txt_EmpCode" runat="server" ReadOnly="true" /></td></tr>
<tr><td>Name</td><td><asp:TextBox ID="txt_EmpName" runat="server" ReadOnly="true" /></td></tr>
<tr><td>From Date</td><td><asp:TextBox ID="txt_FromDate" runat="server" /><obout2:Calendar ID="cal_FromDate" runat="server" TextBoxId="txt_FromDate" DateFormat="yyyy/MM/dd" /></td></tr>
<tr><td>Begin Time</td><td><asp:DropDownList ID="drpBeginHR" runat="server" />:<asp:DropDownList ID="drpBeginMin" runat="server" /></td></tr>
<tr><td>To Date</td><td><asp:TextBox ID="txt_ToDate" runat="server" /><obout2:Calendar ID="cal_ToDate" runat="server" TextBoxId="txt_ToDate" DateFormat="yyyy/MM/dd" /></td></tr>
<tr><td>End Time</td><td><asp:DropDownList ID="drpEndHR" runat="server" />:<asp:DropDownList ID="drpEndMin" runat="server" /></td></tr>
<tr><td>Reason</td><td><asp:TextBox ID="txtReason" runat="server" /></td></tr>
<tr><td>Remarks</td><td><asp:TextBox ID="txtRemarks" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td>Department Heads</td><td><asp:ListBox ID="lstHeads" runat="server" SelectionMode="Multiple" /></td></tr>
<tr><td></td><td><asp:Button ID="btn_Apply" runat="server" Text="Apply" /></td></tr>
</table>
</form>
</body>
</html>
