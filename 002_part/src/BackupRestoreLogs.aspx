<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="BackupRestoreLogs" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Backup / Restore Logs" /></oem:EasyMenu>
<table>
<tr><td><asp:RadioButton ID="rdbBackup" runat="server" GroupName="op" Text="Backup" Checked="true" /> <asp:RadioButton ID="rdbRestore" runat="server" GroupName="op" Text="Restore" /></td></tr>
<tr><td>From <asp:TextBox ID="txtFromDate" runat="server" /><obout2:Calendar ID="calFromDate" runat="server" TextBoxId="txtFromDate" DateFormat="yyyy-MM-dd" /></td></tr>
<tr><td>To <asp:TextBox ID="txtToDate" runat="server" /><obout2:Calendar ID="calToDate" runat="server" TextBoxId="txtToDate" DateFormat="yyyy-MM-dd" /></td></tr>
<tr><td><asp:CheckBox ID="chkClear" runat="server" Text="Clear the logs copied" /></td></tr>
</table>
<asp:Label ID="lblMsg" runat="server" /> <asp:Literal ID="ltlMessage" runat="server" />
<asp:Button ID="btnStart" runat="server" Text="Start" />
</asp:Content>
