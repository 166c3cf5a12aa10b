<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditDepartment" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Department Details" /></oem:EasyMenu>
<table>
<tr style="display:none"><td><asp:Label ID="lblDepartmentId" runat="server" /></td></tr>
<tr><td>Company</td><td><asp:DropDownList ID="drpCompany" runat="server" /></td></tr>
<tr><td>Department Name</td><td><asp:TextBox ID="txtDepartmentName" runat="server" /></td></tr>
<tr><td>Code</td><td><asp:TextBox ID="txtCode" runat="server" /></td></tr>
<tr><td>Sort Order</td><td><asp:TextBox ID="txtGrade" runat="server" /></td></tr>
<tr><td>Description</td><td><asp:TextBox ID="txtDescription" runat="server" TextMode="MultiLine" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
