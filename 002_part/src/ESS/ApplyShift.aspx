<%@ Page Language="VB" AutoEventWireup="false" Inherits="ApplyShift" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Apply Shift</title></head>
<body>
<form id="form1" runat="server">
<h3>Apply Shift</h3>
<table>
<tr><td>Employee</td><td><asp:DropDownList ID="drp_EmpName" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Name</td><td><asp:TextBox ID="txt_EmpCode" runat="server" ReadOnly="true" /></td></tr>
<tr><td>From Date</td><td><asp:TextBox ID="txt_FromDate" runat="server" /><obout2:Calendar ID="cal_FromDate" runat="server" TextBoxId="txt_FromDate" DateFormat="yyyy/MM/dd" /></td></tr>
<tr><td>To Date</td><td><asp:TextBox ID="txt_ToDate" runat="server" /><obout2:Calendar ID="cal_ToDate" runat="server" TextBoxId="txt_ToDate" DateFormat="yyyy/MM/dd" /></td></tr>
<tr><td>Shift</td><td><asp:DropDownList ID="drp_ShiftName" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Begin Time</td><td><asp:TextBox ID="txtBeginTime" runat="server" ReadOnly="true" /></td></tr>
<tr><td>End Time</td><td><asp:TextBox ID="txtEndTime" runat="server" ReadOnly="true" /></td></tr>
<tr><td></td><td><asp:Button ID="btn_Apply" runat="server" Text="Apply" /></td></tr>
</table>
</form>
</body>
</html>
