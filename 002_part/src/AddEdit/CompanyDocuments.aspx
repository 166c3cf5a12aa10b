<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_CompanyDocuments" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Company Documents" /></oem:EasyMenu>
<asp:Label ID="lblCompanyName" runat="server" /><asp:Label ID="lblCompanyId" runat="server" Visible="false" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false" AllowDelete="true" OnDeleteCommand="DeleteRecord">
<Columns>
<obout:Column DataField="DocumentName" HeaderText="Document" />
<obout:Column DataField="DocumentDate" HeaderText="Date" TemplateId="tplDate" />
<obout:Column DataField="FileName" HeaderText="File" />
<obout:Column DataField="Description" HeaderText="Description" />
<obout:Column DataField="CompanyDocumentId" HeaderText="" TemplateId="tplEditBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplDate"><Template><%# Eval("DocumentDate", "{0:dd/MMM/yyyy}") %></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEditCompanyDocument.aspx?Code=<%# Container.Value %>&CompanyId=<%# Server.UrlEncode(Request.QueryString("Code")) %>&Name=<%# Server.UrlEncode(Request.QueryString("Name")) %>'>Edit</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add Document" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
