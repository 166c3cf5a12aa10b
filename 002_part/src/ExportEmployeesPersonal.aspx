<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ExportEmployeesPersonal" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Export Employees Personal" /></oem:EasyMenu>
<table>
<tr><td><asp:Label ID="lblCompanyId" runat="server" Text="Company" /></td><td><asp:DropDownList ID="drpCompny" runat="server" /></td></tr>
<tr><td>File Name</td><td><asp:TextBox ID="txtFileName" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button ID="btnOK" runat="server" Text="OK" /></td></tr>
</table>
</asp:Content>
