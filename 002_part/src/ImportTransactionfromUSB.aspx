<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ImportTransactionfromUSB" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Import Transactions from USB" /></oem:EasyMenu>
<table>
<tr><td>Device</td><td><asp:DropDownList ID="drpDevice" runat="server" /></td></tr>
<tr><td>File</td><td><asp:FileUpload ID="fileUpload" runat="server" /> <asp:Button ID="btnLoad" runat="server" Text="Load" /></td></tr>
</table>
<obout:Grid ID="grid1" runat="server" AllowPaging="true" PageSize="15">
<Columns>
<obout:Column DataField="UserId" HeaderText="User Id" />
<obout:Column DataField="TDate" HeaderText="Date" />
<obout:Column DataField="FunCode" HeaderText="Function" />
<obout:Column DataField="Value" HeaderText="Value" />
</Columns>
</obout:Grid>
<asp:Literal ID="ltlMessage" runat="server" />
<asp:Button ID="btnDownload" runat="server" Text="Import" />
</asp:Content>
