<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditSystemUser" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="System User Details" /></oem:EasyMenu>
<table>
<tr><td>System User Id</td><td><asp:Label ID="lblSystemUserId" runat="server" /></td></tr>
<tr><td>User Name</td><td><asp:TextBox ID="txtUserName" runat="server" /></td></tr>
<tr><td>Password</td><td><asp:TextBox ID="txtPassword" runat="server" TextMode="Password" /></td></tr>
<tr><td>Confirm Password</td><td><asp:TextBox ID="txtPassword1" runat="server" TextMode="Password" /></td></tr>
<tr><td>Full Name</td><td><asp:TextBox ID="txtFullName" runat="server" /></td></tr>
<tr><td>Phone</td><td><asp:TextBox ID="txtPhone" runat="server" /></td></tr>
<tr><td>Email</td><td><asp:TextBox ID="txtEmail" runat="server" /></td></tr>
<tr><td>Role</td><td><asp:DropDownList ID="drpRole" runat="server" /></td></tr>
<tr><td>Companies</td><td><asp:CheckBox ID="chkCompanyAccess" runat="server" Text="All companies" Checked="true" /><br />
<asp:ListBox ID="lstCompanies" runat="server" SelectionMode="Multiple" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" /></td></tr>
</table>
</asp:Content>
