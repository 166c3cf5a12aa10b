<%@ Page Language="VB" AutoEventWireup="false" Inherits="RejectedOD" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Rejected On Duty</title></head>
<body>
<form id="form1" runat="server">
<table id="tblMyODEntries" runat="server"><tr><td>
<asp:GridView ID="grdselfOD" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found" OnPageIndexChanging="grdselfOD_PageIndexChanging">
<Columns>
  <asp:BoundField DataField="FromDate" HeaderText="From Date" />
  <asp:BoundField DataField="ToDate" HeaderText="To Date" />
  <asp:BoundField DataField="EmployeeODEntryId" HeaderText="Id" />
  <asp:BoundField DataField="InTime" HeaderText="In Time" />
  <asp:BoundField DataField="OutTime" HeaderText="Out Time" />
  <asp:BoundField DataField="Reason" HeaderText="Reason" />
  <asp:BoundField DataField="Status" HeaderText="Status" />
  <asp:BoundField DataField="ApprovedBy" HeaderText="Rejected By" />
</Columns>
</asp:GridView></td></tr></table>
<table id="tblAllODEntries" runat="server"><tr><td>
<asp:GridView ID="grvODList" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found" OnPageIndexChanging="grvODList_PageIndexChanging">
<Columns>
  <asp:BoundField DataField="EmployeeId" HeaderText="Employee Id" />
  <asp:BoundField DataField="EmployeeName" HeaderText="Name" />
  <asp:BoundField DataField="EmployeeODEntryId" HeaderText="Id" />
  <asp:BoundField DataField="FromDate" HeaderText="From Date" />
  <asp:BoundField DataField="ToDate" HeaderText="To Date" />
  <asp:BoundField DataField="InTime" HeaderText="In Time" />
  <asp:BoundField DataField="OutTime" HeaderText="Out Time" />
  <asp:BoundField DataField="Reason" HeaderText="Reason" />
  <asp:BoundField DataField="Status" HeaderText="Status" />
  <asp:BoundField DataField="ApprovedBy" HeaderText="Rejected By" />
</Columns>
</asp:GridView></td></tr></table>
</form>
</body>
</html>
