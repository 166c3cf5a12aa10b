<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_employee_AddEditEmployeeLeaveRecord" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Leave Record" /></oem:EasyMenu>
<asp:Label ID="lblCompanyId" runat="server" Visible="false" /><asp:TextBox ID="txtCompanyName" runat="server" /> <asp:TextBox ID="txtDescription" runat="server" />
<asp:Button ID="btnOK" runat="server" Text="OK" /> <asp:Button ID="btnBack" runat="server" Text="Back" /> <asp:Literal ID="ltlMessage" runat="server" />
</asp:Content>
