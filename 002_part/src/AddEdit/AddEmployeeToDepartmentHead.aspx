<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEmployeeToDepartmentHead" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<script type="text/javascript">function assignEventsToCheckboxes() {}</script>
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Add Department Heads" /></oem:EasyMenu>
Department <asp:Label ID="lblDeptId" runat="server" /><br />
<asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" />
<asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" />
<asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" />
<asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" />
<asp:Label ID="Label7" runat="server" Text="Status" />
<asp:DropDownList ID="drpStatus" runat="server"><asp:ListItem Value="Active" /><asp:ListItem Value="InActive" /><asp:ListItem Value="All" /></asp:DropDownList>
<asp:Button ID="btnGo" runat="server" Text="Go" />
<obout:Grid ID="Dg_Employees" runat="server" AllowSelection="true" AllowPaging="false">
<Columns><obout:Column DataField="EmployeeId" HeaderText="Employee Id" /><obout:Column DataField="EmployeeName" HeaderText="Name" />
<obout:Column DataField="DepartmentName" HeaderText="Department" /><obout:Column DataField="Designation" HeaderText="Designation" /></Columns>
</obout:Grid>
<asp:Button ID="btnFirst" runat="server" Text="First" /> <asp:Button ID="btnPrev" runat="server" Text="Prev" />
<asp:Button ID="btnNext" runat="server" Text="Next" /> <asp:Button ID="btnLast" runat="server" Text="Last" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" Width="40" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" />
<asp:Literal ID="lblPage" runat="server" /><br />
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Make Heads" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
