<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditPunchRecord" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Punch Record" /></oem:EasyMenu>
<asp:Label ID="lblLogId" runat="server" Visible="false" />
Employee Id <asp:Label ID="lblUserId" runat="server" /><br />
Device <asp:DropDownList ID="drpDeviceName" runat="server" /><br />
Log Date <asp:TextBox ID="txtLogDate" runat="server" /><obout2:Calendar ID="calLogeDate" runat="server" TextBoxId="txtLogDate" DateFormat="yyyy-MM-dd HH:mm" /><br />
Function Code <asp:TextBox ID="txtCode" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
<p><asp:Literal ID="ltlMessage" runat="server" /></p>
</asp:Content>
