<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_employee_AddEditEmployeeDocument" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Employee Document" /></oem:EasyMenu>
<table>
<tr><td>Document Id</td><td><asp:Label ID="lblEmployeeDocumentId" runat="server" /> (employee <asp:Label ID="lblEmployeeId" runat="server" />)</td></tr>
<tr><td>Document Name</td><td><asp:TextBox ID="txtDocumentName" runat="server" /></td></tr>
<tr><td>Document Date</td><td><asp:TextBox ID="txtDocumentDate" runat="server" /><obout2:Calendar ID="calDocumentDate" runat="server" TextBoxId="txtDocumentDate" /></td></tr>
<tr><td>File</td><td><asp:FileUpload ID="docFileUpload" runat="server" /><asp:TextBox ID="txtFileName" runat="server" /> <asp:Button ID="btnDownload" runat="server" Text="Download" /></td></tr>
<tr><td>Description</td><td><asp:TextBox ID="txtDescription" runat="server" TextMode="MultiLine" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
