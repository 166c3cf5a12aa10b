<%@ Page Language="VB" AutoEventWireup="false" EnableEventValidation="false" Inherits="AllShiftPage" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Employee Shifts</title></head>
<body>
<form id="form1" runat="server">
<table><tr><td valign="top">
<asp:GridView ID="grv_EmpList" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" DataKeyNames="Id"
  OnPageIndexChanging="grv_EmpList_PageIndexChanging" OnRowDataBound="grv_EmpList_RowDataBound" OnSelectedIndexChanged="grv_EmpList_SelectedIndexChanged">
<Columns>
  <asp:BoundField DataField="EmployeeId" HeaderText="Employee Id" />
  <asp:BoundField DataField="EmployeeName" HeaderText="Name" />
  <asp:BoundField DataField="Id" HeaderText="Id" />
</Columns>
</asp:GridView></td><td valign="top">
<h4><asp:Label ID="iblviewshiftname" runat="server" /></h4>
<asp:DataList ID="dlCalendar" runat="server" RepeatColumns="7" RepeatDirection="Horizontal" OnItemDataBound="dlCalendar_ItemDataBound">
<HeaderTemplate><asp:Label ID="lblLeft" runat="server" /> &nbsp; <b><asp:Label ID="lblMiddle" runat="server" /></b> &nbsp; <asp:Label ID="lblRight" runat="server" /></HeaderTemplate>
<ItemTemplate><%# Eval("Data") %></div></ItemTemplate>
</asp:DataList>
</td></tr></table>
</form>
</body>
</html>
