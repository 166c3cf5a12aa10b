<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="EmployeeList" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" />
<asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" />
<asp:Label ID="Label5" runat="server" Text="Designation" /> <asp:DropDownList ID="drpDesignation" runat="server" />
<asp:Label ID="Label6" runat="server" Text="Employment Type" /> <asp:DropDownList ID="drpEmployment" runat="server" /><br />
<asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" />
<asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" />
<asp:Label ID="Label7" runat="server" Text="Status" />
<asp:DropDownList ID="drpStatus" runat="server"><asp:ListItem Value="All" /><asp:ListItem Value="Active" /><asp:ListItem Value="InActive" /></asp:DropDownList>
<asp:Button ID="btnGo" runat="server" Text="Go" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="Id" HeaderText="" TemplateId="tplEditBtn" /><obout:Column DataField="Id" HeaderText="" TemplateId="tplDeleteBtn" />
<obout:Column DataField="EmployeeId" HeaderText="Employee Id" /><obout:Column DataField="EmployeeName" HeaderText="Name" />
<obout:Column DataField="CompanyName" HeaderText="Company" /><obout:Column DataField="DepartmentName" HeaderText="Department" />
<obout:Column DataField="Designation" HeaderText="Designation" /><obout:Column DataField="EmploymentType" HeaderText="Employment Type" />
<obout:Column DataField="CardNumber" HeaderText="Card" /><obout:Column DataField="EmployeeStatus" HeaderText="Status" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><asp:HyperLink runat="server" Text="Edit" Visible='<%# Session("EmployeeEdit") = "Edit" %>' NavigateUrl='<%# "~/AddEdit/employee/EditEmployee.aspx?EmployeeId=" & Container.Value %>' /></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><asp:HyperLink runat="server" Text="Delete" Visible='<%# Session("EmployeeDelete") = "Delete" %>' NavigateUrl='<%# "~/AddEdit/employee/EditEmployee.aspx?Command=Delete&EmployeeId=" & Container.Value %>' /></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
<asp:Button ID="btnFirst" runat="server" Text="First" /> <asp:Button ID="btnPrev" runat="server" Text="Prev" />
<asp:Button ID="btnNext" runat="server" Text="Next" /> <asp:Button ID="btnLast" runat="server" Text="Last" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" Width="40" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" />
<asp:Literal ID="lblPage" runat="server" />
</asp:Content>
