<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="Companies" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="CompanyName" HeaderText="Company" />
<obout:Column DataField="Description" HeaderText="Description" />
<obout:Column DataField="CompanyId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="CompanyId" HeaderText="" TemplateId="tplDeleteBtn" />
<obout:Column DataField="CompanyId" HeaderText="" TemplateId="tplDocuments" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditCompany.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditCompany.aspx?Code=<%# Container.Value %>&Command=Delete'>Delete</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDocuments"><Template><a href='AddEdit/CompanyDocuments.aspx?Code=<%# Container.Value %>&Name=<%# Server.UrlEncode(Eval("CompanyName", "{0}")) %>'>Documents</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
