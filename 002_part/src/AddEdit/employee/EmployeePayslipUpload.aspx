<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_EmployeePayslipUpload" %>
<%@ Register Src="~/AddEdit/EmployeeMenu.ascx" TagName="EmployeeMenu" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:EmployeeMenu ID="EmployeeMenu1" runat="server" />
<table>
<tr><td>Month</td><td><asp:DropDownList ID="drpPayslipMonth" runat="server" /> <asp:DropDownList ID="drpPayslipYear" runat="server" /> <asp:Button ID="btnDownload" runat="server" Text="Download" /></td></tr>
<tr><td>Payslip Name</td><td><asp:TextBox ID="txtPayslipName" runat="server" /></td></tr>
<tr><td>File (.pdf)</td><td><asp:FileUpload ID="fileUpload" runat="server" /></td></tr>
<tr><td>Description</td><td><asp:TextBox ID="txtDescription" runat="server" TextMode="MultiLine" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Upload" />
</asp:Content>
