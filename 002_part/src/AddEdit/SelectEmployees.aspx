<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_SelectEmployees" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<script type="text/javascript">function assignEventsToCheckboxes() {}</script>
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Select Employees" /></oem:EasyMenu>
<asp:Label ID="lblOpId" runat="server" Visible="false" />
<table><tr>
<td><asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" /></td>
<td><asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" /></td>
<td><asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" /></td>
<td><asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" /></td>
<td><asp:Label ID="Label7" runat="server" Text="Status" /> <asp:DropDownList ID="drpStatus" runat="server"><asp:ListItem Value="" Text="All" /><asp:ListItem>Active</asp:ListItem><asp:ListItem>Inactive</asp:ListItem></asp:DropDownList></td>
<td><asp:Button ID="btnGo" runat="server" Text="Go" /></td>
</tr></table>
<obout:Grid ID="Dg_Employees" runat="server" AllowSelection="true" AllowPaging="false">
<Columns>
<obout:Column DataField="EmployeeId" HeaderText="Employee Id" />
<obout:Column DataField="EmployeeName" HeaderText="Name" />
<obout:Column DataField="CompanyName" HeaderText="Company" />
<obout:Column DataField="DepartmentName" HeaderText="Department" />
<obout:Column DataField="CardNumber" HeaderText="Card" />
<obout:Column DataField="EmployeeStatus" HeaderText="Status" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="CheckTemplate"><Template><input type="checkbox" /></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="CheckAllTemplate"><Template><input type="checkbox" /></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
<asp:Button ID="btnFirst" runat="server" Text="First" /> <asp:Button ID="btnPrev" runat="server" Text="Prev" /> <asp:Button ID="btnNext" runat="server" Text="Next" /> <asp:Button ID="btnLast" runat="server" Text="Last" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" /> <asp:Literal ID="lblPage" runat="server" />
<asp:Literal ID="ltlMessage" runat="server" />
<asp:Button ID="btnOK" runat="server" Text="Next" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
