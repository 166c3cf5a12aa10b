<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ImportEmployeesPersonal" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Window" TagPrefix="owd" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Import Employees Personal" /></oem:EasyMenu>
<table>
<tr><td><asp:Label ID="lblCompanyId" runat="server" Text="Company" /></td><td><asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" /></td></tr>
<tr><td colspan="2"><asp:LinkButton ID="lnk_FileFormat" runat="server" Text="File Format" /></td></tr>
<tr><td>File</td><td><asp:FileUpload ID="fileUpload" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button ID="btnOK" runat="server" Text="OK" /></td></tr>
</table>
<asp:Label ID="lblError" runat="server" Visible="false" Text="Display Error" />
<owd:Dialog ID="myDialog" runat="server"><asp:GridView ID="GridView1" runat="server" /></owd:Dialog>
</asp:Content>
