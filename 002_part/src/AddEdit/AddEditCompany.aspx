<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditCompany" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Company Details" /></oem:EasyMenu>
<table>
<tr style="display:none"><td><asp:Label ID="lblCompanyId" runat="server" /></td></tr>
<tr><td>Company Name</td><td><asp:TextBox ID="txtCompanyName" runat="server" /></td></tr>
<tr><td>Description</td><td><asp:TextBox ID="txtDescription" runat="server" TextMode="MultiLine" /></td></tr>
<tr id="trLogo" runat="server"><td>Logo</td><td><asp:Image ID="CompanyLogo" runat="server" /><br /><asp:FileUpload ID="fileUploadImg" runat="server" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
