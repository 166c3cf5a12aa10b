<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_employee_AddEditEmployeePayslipDocument" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Employee Payslip" /></oem:EasyMenu>
<table>
<tr><td>Payslip Id</td><td><asp:Label ID="lblEmployeeDocumentId" runat="server" /> (employee <asp:Label ID="lblEmployeeId" runat="server" />)</td></tr>
<tr><td>Document Name</td><td><asp:TextBox ID="txtDocumentName" runat="server" /></td></tr>
<tr><td>Month</td><td><asp:DropDownList ID="drpPayslipMonth" runat="server" /> <asp:DropDownList ID="drpPayslipYear" runat="server" /></td></tr>
<tr><td>File</td><td><asp:FileUpload ID="docFileUpload" runat="server" /><asp:TextBox ID="txtFileName" runat="server" /> <asp:Button ID="btnDownload" runat="server" Text="Download" /></td></tr>
<tr><td>Description</td><td><asp:TextBox ID="txtDescription" runat="server" TextMode="MultiLine" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
