<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditfreezeattendance" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Freeze Attendance" /></oem:EasyMenu>
<table>
<tr style="display:none"><td><asp:Label ID="lblFreezeMonthId" runat="server" /></td></tr>
<tr><td>Year</td><td><asp:DropDownList ID="drpYear" runat="server" /></td></tr>
<tr><td>Month</td><td><asp:DropDownList ID="drpMonth" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Freeze up to day</td><td><asp:DropDownList ID="drpDay" runat="server" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
