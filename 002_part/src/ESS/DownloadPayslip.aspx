<%@ Page Language="VB" AutoEventWireup="false" Inherits="DownloadPayslip" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Payslips</title></head>
<body>
<form id="form1" runat="server">
<h3>Payslips</h3>
Month <asp:DropDownList ID="drpMonth" runat="server" /> Year <asp:DropDownList ID="drpYear" runat="server" />
<asp:Button ID="btnGo" runat="server" Text="Go" />
<table id="tblMyProfile" runat="server"><tr><td>
<asp:GridView ID="grdPayslip" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found">
<Columns>
  <asp:BoundField DataField="EmployeePayslipId" HeaderText="Id" />
  <asp:BoundField DataField="EmployeeId" HeaderText="Employee" />
  <asp:BoundField DataField="DocumentName" HeaderText="Document" />
  <asp:BoundField DataField="FileName" HeaderText="File" />
  <asp:ButtonField CommandName="Download" Text="Download" />
</Columns>
</asp:GridView></td></tr></table>
</form>
</body>
</html>
