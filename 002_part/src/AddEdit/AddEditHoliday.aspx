<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditHoliday" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Holiday Details" /></oem:EasyMenu>
<table>
<tr style="display:none"><td><asp:Label ID="lblHolidayId" runat="server" /></td></tr>
<tr><td>Holiday Name</td><td><asp:TextBox ID="txtHolidayName" runat="server" /></td></tr>
<tr><td>Date</td><td><asp:TextBox ID="txtHolidayDate" runat="server" /> <obout2:Calendar ID="calFrom" runat="server" TextBoxId="txtHolidayDate" DateFormat="dd/MMM/yyyy" /></td></tr>
<tr><td>Holiday Group</td><td><asp:DropDownList ID="drpHolidayGroup" runat="server" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
