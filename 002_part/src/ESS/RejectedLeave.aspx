<%@ Page Language="VB" AutoEventWireup="false" Inherits="RejectedLeave" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Rejected Leave</title></head>
<body>
<form id="form1" runat="server">
<table id="tblMyProfile" runat="server"><tr><td>
<asp:GridView ID="grdselfleave" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found">
<Columns>
  <asp:BoundField DataField="LeaveType" HeaderText="Leave Type" />
  <asp:BoundField DataField="FromDate" HeaderText="From Date" />
  <asp:BoundField DataField="EmployeeLeaveId" HeaderText="Id" />
  <asp:BoundField DataField="ToDate" HeaderText="To Date" />
  <asp:BoundField DataField="Duration" HeaderText="Duration" />
  <asp:BoundField DataField="TotalDays" HeaderText="Days" />
  <asp:BoundField DataField="Reason" HeaderText="Reason" />
  <asp:BoundField DataField="Status" HeaderText="Status" />
  <asp:BoundField DataField="ApprovedBy" HeaderText="Rejected By" />
</Columns>
</asp:GridView></td></tr></table>
<table id="tblAllProfile" runat="server"><tr><td>
<asp:GridView ID="grv_LaeveList" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found" OnPageIndexChanging="grv_LaeveList_PageIndexChanging">
<Columns>
  <asp:BoundField DataField="EmployeeId" HeaderText="Employee Id" />
  <asp:BoundField DataField="EmployeeName" HeaderText="Name" />
  <asp:BoundField DataField="EmployeeLeaveId" HeaderText="Id" />
  <asp:BoundField DataField="LeaveType" HeaderText="Leave Type" />
  <asp:BoundField DataField="FromDate" HeaderText="From Date" />
  <asp:BoundField DataField="ToDate" HeaderText="To Date" />
  <asp:BoundField DataField="Duration" HeaderText="Duration" />
  <asp:BoundField DataField="TotalDays" HeaderText="Days" />
  <asp:BoundField DataField="Reason" HeaderText="Reason" />
  <asp:BoundField DataField="Status" HeaderText="Status" />
  <asp:BoundField DataField="ApprovedBy" HeaderText="Rejected By" />
</Columns>
</asp:GridView></td></tr></table>
</form>
</body>
</html>
