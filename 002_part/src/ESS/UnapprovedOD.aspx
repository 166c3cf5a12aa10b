<%@ Page Language="VB" AutoEventWireup="false" Inherits="UnapprovedOD" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Unapproved On Duty</title></head>
<body>
<form id="form1" runat="server">
<table id="tblMyODEntries" runat="server"><tr><td>
<asp:GridView ID="grdselfOD" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found"
  OnPageIndexChanging="grdselfOD_PageIndexChanging" OnRowCommand="grdselfOD_RowCommand" OnRowDeleting="grdselfOD_RowDeleting">
<Columns>
  <asp:BoundField DataField="FromDate" HeaderText="From Date" />
  <asp:BoundField DataField="ToDate" HeaderText="To Date" />
  <asp:BoundField DataField="EmployeeODEntryId" HeaderText="Id" />
  <asp:BoundField DataField="InTime" HeaderText="In Time" />
  <asp:BoundField DataField="OutTime" HeaderText="Out Time" />
  <asp:BoundField DataField="Reason" HeaderText="Reason" />
  <asp:BoundField DataField="Status" HeaderText="Status" />
  <asp:ButtonField CommandName="Delete" Text="Delete" />
</Columns>
</asp:GridView></td></tr></table>
<table id="tblAllODEntries" runat="server"><tr><td>
<asp:GridView ID="grvODList" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found"
  OnPageIndexChanging="grvODList_PageIndexChanging" OnRowCommand="grvODList_RowCommand">
<Columns>
  <asp:BoundField DataField="EmployeeId" HeaderText="Employee Id" />
  <asp:BoundField DataField="EmployeeName" HeaderText="Name" />
  <asp:BoundField DataField="EmployeeODEntryId" HeaderText="Id" />
  <asp:BoundField DataField="FromDate" HeaderText="From Date" />
  <asp:BoundField DataField="ToDate" HeaderText="To Date" />
  <asp:BoundField DataField="InTime" HeaderText="In Time" />
  <asp:BoundField DataField="OutTime" HeaderText="Out Time" />
  <asp:BoundField DataField="Duration" HeaderText="Minutes" />
  <asp:BoundField DataField="Reason" HeaderText="Reason" />
  <asp:BoundField DataField="Remarks" HeaderText="Remarks" />
  <asp:BoundField DataField="Status" HeaderText="Status" />
  <asp:BoundField DataField="Id" HeaderText="Employee" />
  <asp:BoundField DataField="EMail" HeaderText="EMail" />
  <asp:ButtonField CommandName="Approve" Text="Approve" />
  <asp:ButtonField CommandName="Reject" Text="Reject" />
</Columns>
</asp:GridView></td></tr></table>
</form>
</body>
</html>
