<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_EmployeeDocuments" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Src="~/AddEdit/EmployeeMenu.ascx" TagName="EmployeeMenu" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:EmployeeMenu ID="EmployeeMenu1" runat="server" />
<asp:Button ID="btnAdd" runat="server" Text="Add" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="EmployeeDocumentId" HeaderText="" TemplateId="tplEditBtn" /><obout:Column DataField="EmployeeDocumentId" HeaderText="" TemplateId="tplDeleteBtn" />
<obout:Column DataField="DocumentName" HeaderText="Document" /><obout:Column DataField="DocumentDate" HeaderText="Date" TemplateId="tplDate" />
<obout:Column DataField="FileName" HeaderText="File" /><obout:Column DataField="Description" HeaderText="Description" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEditEmployeeDocument.aspx?EmployeeId=<%# Eval("EmployeeId") %>&amp;Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEditEmployeeDocument.aspx?EmployeeId=<%# Eval("EmployeeId") %>&amp;Code=<%# Container.Value %>&amp;Command=Delete'>Delete</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDate"><Template><%# Eval("DocumentDate", "{0:yyyy-MM-dd}") %></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
