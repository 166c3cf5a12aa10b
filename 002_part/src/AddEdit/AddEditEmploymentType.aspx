<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditEmploymentType" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Employment Type Details" /></oem:EasyMenu>
<table>
<tr style="display:none"><td><asp:Label ID="lblEmploymentTypeId" runat="server" /></td></tr>
<tr><td>Employment Type</td><td><asp:TextBox ID="txtEmploymentType" runat="server" /></td></tr>
<tr><td>Description</td><td><asp:TextBox ID="txtDescription" runat="server" TextMode="MultiLine" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
