<%@ Page Language="VB" AutoEventWireup="false" Inherits="CompanyDocument" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Company Documents</title></head>
<body>
<form id="form1" runat="server">
<h3>Company Documents</h3>
<table id="tblMyProfile" runat="server"><tr><td>
<asp:GridView ID="grdCompDoc" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found">
<Columns>
  <asp:BoundField DataField="CompanyDocumentId" HeaderText="Id" />
  <asp:BoundField DataField="CompanyId" HeaderText="Company" />
  <asp:BoundField DataField="DocumentName" HeaderText="Document" />
  <asp:BoundField DataField="FileName" HeaderText="File" />
  <asp:ButtonField CommandName="Download" Text="Download" />
</Columns>
</asp:GridView></td></tr></table>
</form>
</body>
</html>
