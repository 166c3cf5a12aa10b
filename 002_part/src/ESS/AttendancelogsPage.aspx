<%@ Page Language="VB" AutoEventWireup="false" Inherits="AttendancelogsPage" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Attendance Logs</title></head>
<body>
<form id="form1" runat="server">
<h3><asp:Label ID="lblHeader" runat="server" /></h3>
<table><tr>
<td id="tdEmp1" runat="server">Employee Id</td><td id="tdEmp2" runat="server"><asp:TextBox ID="txtEmpId" runat="server" /></td>
<td id="tdEmp3" runat="server">Name</td><td id="tdEmp4" runat="server"><asp:TextBox ID="txtEmpName" runat="server" /></td>
<td>From</td><td><asp:TextBox ID="txt_FromDate" runat="server" /><obout2:Calendar ID="cal_FromDate" runat="server" TextBoxId="txt_FromDate" DateFormat="yyyy/MM/dd" /></td>
<td>To</td><td><asp:TextBox ID="txt_ToDate" runat="server" /><obout2:Calendar ID="Calendar1" runat="server" TextBoxId="txt_ToDate" DateFormat="yyyy/MM/dd" /></td>
<td><asp:Button ID="btnGo" runat="server" Text="Go" /></td>
</tr><tr><td id="tdempid" runat="server"></td><td id="tdempname" runat="server"></td></tr></table>
<asp:GridView ID="grvList" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="31" EmptyDataText="No Records Found" OnPageIndexChanging="grvList_PageIndexChanging">
<Columns>
  <asp:BoundField DataField="AttendanceDate" HeaderText="Date" />
  <asp:BoundField DataField="EmployeeId" HeaderText="Employee Id" />
  <asp:BoundField DataField="EmployeeName" HeaderText="Name" />
  <asp:BoundField DataField="InTime" HeaderText="In Time" />
  <asp:BoundField DataField="OutTime" HeaderText="Out Time" />
  <asp:BoundField DataField="WorkDuration" HeaderText="Work Minutes" />
  <asp:BoundField DataField="Status" HeaderText="Status" />
</Columns>
</asp:GridView>
</form>
</body>
</html>
