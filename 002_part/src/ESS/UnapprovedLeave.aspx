<%@ Page Language="VB" AutoEventWireup="false" Inherits="UnapprovedLeave" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Unapproved Leave</title></head>
<body>
<form id="form1" runat="server">
<table id="tblMyProfile" runat="server"><tr><td>
<asp:GridView ID="grdselfleave" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found"
  OnRowCommand="grdselfleave_RowCommand" OnRowDeleting="grdselfleave_RowDeleting">
<Columns>
  <asp:BoundField DataField="LeaveType" HeaderText="Leave Type" />
  <asp:BoundField DataField="FromDate" HeaderText="From Date" />
  <asp:BoundField DataField="EmployeeLeaveId" HeaderText="Id" />
  <asp:BoundField DataField="ToDate" HeaderText="To Date" />
  <asp:BoundField DataField="Duration" HeaderText="Duration" />
  <asp:BoundField DataField="Reason" HeaderText="Reason" />
  <asp:BoundField DataField="Status" HeaderText="Status" />
  <asp:BoundField DataField="LeaveTypeId" HeaderText="Leave Type Id" />
  <asp:BoundField DataField="Id" HeaderText="Employee" />
  <asp:ButtonField CommandName="Delete" Text="Delete" />
</Columns>
</asp:GridView></td></tr></table>
<table id="tblAllProfile" runat="server"><tr><td>
<asp:GridView ID="grv_LaeveList" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found"
  OnRowCommand="grv_LaeveList_RowCommand" OnPageIndexChanging="grv_LaeveList_PageIndexChanging">
<Columns>
  <asp:BoundField DataField="EmployeeId" HeaderText="Employee Id" />
  <asp:BoundField DataField="EmployeeName" HeaderText="Name" />
  <asp:BoundField DataField="EmployeeLeaveId" HeaderText="Id" />
  <asp:BoundField DataField="LeaveTypeId" HeaderText="Leave Type Id" />
  <asp:BoundField DataField="LeaveType" HeaderText="Leave Type" />
  <asp:BoundField DataField="FromDate" HeaderText="From Date" />
  <asp:BoundField DataField="ToDate" HeaderText="To Date" />
  <asp:BoundField DataField="Duration" HeaderText="Duration" />
  <asp:BoundField DataField="TotalDays" HeaderText="Days" />
  <asp:BoundField DataField="Reason" HeaderText="Reason" />
  <asp:BoundField DataField="Remarks" HeaderText="Remarks" />
  <asp:BoundField DataField="Id" HeaderText="Employee" />
  <asp:BoundField DataField="EMail" HeaderText="EMail" />
  <asp:BoundField DataField="LeaveValue" HeaderText="Leave Value" />
  <asp:BoundField DataField="Reason" HeaderText="Reason" />
  <asp:ButtonField CommandName="Approve" Text="Approve" />
  <asp:ButtonField CommandName="Reject" Text="Reject" />
</Columns>
</asp:GridView></td></tr></table>
</form>
</body>
</html>
