<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ImportEmployeesPictures" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Import Employees Pictures" /></oem:EasyMenu>
<table>
<tr><td>File</td><td><asp:FileUpload ID="fileUpload" runat="server" /></td></tr>
<tr><td>Picture</td><td><asp:FileUpload ID="fuPuzzleImage" runat="server" /> <asp:Button ID="Button1" runat="server" Text="Upload" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button ID="btnOK" runat="server" Text="OK" /></td></tr>
</table>
</asp:Content>
