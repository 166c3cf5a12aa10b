<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="Designations" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="Designation" HeaderText="Designation" />
<obout:Column DataField="Grade" HeaderText="Grade" />
<obout:Column DataField="Description" HeaderText="Description" />
<obout:Column DataField="DesignationId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="DesignationId" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditDesignation.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditDesignation.aspx?Code=<%# Container.Value %>&Command=Delete'>Delete</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
