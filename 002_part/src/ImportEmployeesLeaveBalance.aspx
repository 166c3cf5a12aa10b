<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ImportEmployeesLeaveBalance" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Import Leave Balance" /></oem:EasyMenu>
<table>
<tr><td>Year</td><td><asp:Label ID="lblYear" runat="server" /></td></tr>
<tr><td colspan="2"><asp:LinkButton ID="lnk_FileFormat" runat="server" Text="File Format" /></td></tr>
<tr><td>File</td><td><asp:FileUpload ID="fileUpload" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button ID="btnOK" runat="server" Text="OK" /> <asp:Button ID="btnBack" runat="server" Text="Back" /></td></tr>
</table>
</asp:Content>
