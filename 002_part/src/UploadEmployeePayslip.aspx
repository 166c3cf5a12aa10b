<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="UploadEmployeePayslip" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Upload Payslip" /></oem:EasyMenu>
<table>
<tr><td>Company</td><td><asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Department</td><td><asp:DropDownList ID="drpDepartment" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Employee</td><td><asp:DropDownList ID="drpEmployee" runat="server" /></td></tr>
<tr><td>Month</td><td><asp:DropDownList ID="drpMonth" runat="server" /> <asp:DropDownList ID="drpYear" runat="server" /></td></tr>
<tr><td>Document Name</td><td><asp:TextBox ID="txtDocumentName" runat="server" /></td></tr>
<tr><td>File (.pdf)</td><td><asp:FileUpload ID="fileUpload" runat="server" /></td></tr>
<tr><td>Description</td><td><asp:TextBox ID="txtDescription" runat="server" TextMode="MultiLine" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Upload" />
</asp:Content>
