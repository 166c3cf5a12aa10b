<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ImportEmployees" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Import Employees" /></oem:EasyMenu>
<table>
<tr><td><asp:Label ID="lblCompanyId" runat="server" Text="Company" /></td><td><asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Department</td><td><asp:DropDownList ID="drpDepartment" runat="server" /></td></tr>
<tr><td>File</td><td><asp:FileUpload ID="fileUpload" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button ID="btnOK" runat="server" Text="OK" /></td></tr>
</table>
</asp:Content>
