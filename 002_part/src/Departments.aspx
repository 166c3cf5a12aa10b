<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="Departments" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" />
<asp:Label ID="Label2" runat="server" Text="Department Name" /> <asp:TextBox ID="txtDepartmentName" runat="server" AutoPostBack="true" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="DepartmentName" HeaderText="Department" />
<obout:Column DataField="Code" HeaderText="Code" />
<obout:Column DataField="Grade" HeaderText="Sort Order" />
<obout:Column DataField="Description" HeaderText="Description" />
<obout:Column DataField="DepartmentId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="DepartmentId" HeaderText="" TemplateId="tplDeleteBtn" />
<obout:Column DataField="DepartmentId" HeaderText="" TemplateId="tplDeptHeads" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditDepartment.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditDepartment.aspx?Code=<%# Container.Value %>&Command=Delete'>Delete</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeptHeads"><Template><a href='AddEdit/AddEditDepartmentHeads.aspx?Code=<%# Container.Value %>&Name=<%# Server.UrlEncode(Eval("DepartmentName", "{0}")) %>'>Department Heads</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
