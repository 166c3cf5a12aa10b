<%@ Control Language="VB" AutoEventWireup="false" Inherits="AddEdit_MasterSettings" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<table><tr id="trEmployee" runat="server"><td><asp:Label ID="lblEmployeeId" runat="server" /> <asp:Label ID="lblEmployeeName" runat="server" /></td></tr></table>
<oem:EasyMenu ID="EasymenuMasterSettings" runat="server" Visible="false">
  <oem:MenuItem ID="DefaultShifts" runat="server" Text="Default Shift" Url="MasterSettings.aspx?MenuType=DefaultShifts" />
  <oem:MenuItem ID="DefaultAttRules" runat="server" Text="Default Attendance Rule" Url="MasterSettings.aspx?MenuType=DefaultAttRules" />
</oem:EasyMenu>
