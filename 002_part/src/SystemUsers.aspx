<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="SystemUsers" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="UserName" HeaderText="User Name" />
<obout:Column DataField="FullName" HeaderText="Full Name" />
<obout:Column DataField="RoleName" HeaderText="Role" />
<obout:Column DataField="Email" HeaderText="Email" />
<obout:Column DataField="SystemUserId" HeaderText="Edit" TemplateId="tplEditBtn" />
<obout:Column DataField="SystemUserId" HeaderText="Delete" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditSystemUser.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditSystemUser.aspx?Code=<%# Container.Value %>&amp;Command=Delete'>Delete</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
