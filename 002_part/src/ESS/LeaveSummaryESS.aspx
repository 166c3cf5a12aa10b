<%@ Page Language="VB" AutoEventWireup="false" Inherits="LeaveSummaryESS" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Leave Summary</title></head>
<body>
<form id="form1" runat="server">
<h3><asp:Label ID="lblHeader" runat="server" /></h3>
<table><tr>
<td id="tdEmp1" runat="server">Year</td><td id="tdEmp2" runat="server"><asp:DropDownList ID="drpYear" runat="server" /></td>
<td id="tdEmp3" runat="server">Employee</td><td id="tdEmp4" runat="server"><asp:DropDownList ID="drpEmployee" runat="server" /></td>
<td><asp:Button ID="btnGo" runat="server" Text="Go" /></td>
</tr></table>
<asp:GridView ID="grvList" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" OnPageIndexChanging="grvList_PageIndexChanging">
<Columns>
  <asp:BoundField DataField="LeaveTypeCode" HeaderText="Leave Type" />
  <asp:BoundField DataField="LeavesAllocated" HeaderText="Allocated" />
  <asp:BoundField DataField="LeavesTaken" HeaderText="Taken" />
</Columns>
</asp:GridView>
</form>
</body>
</html>
