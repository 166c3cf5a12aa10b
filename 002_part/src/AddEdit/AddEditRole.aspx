<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditRole" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<%-- The check boxes stay direct children of ContentPlaceHolder1 (no server container): Save collects them from there. --%>
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Role Details" /></oem:EasyMenu>
<table>
<tr><td>Role Id</td><td><asp:Label ID="lblRoleId" runat="server" /></td></tr>
<tr><td>Role Name</td><td><asp:TextBox ID="txtRoleName" runat="server" /></td></tr>
<tr><td>Description</td><td><asp:TextBox ID="txtDescription" runat="server" /></td></tr>
<tr><td>Permissions</td><td><asp:CheckBox ID="chkMainAdmin" runat="server" Text="Main Admin (all rights)" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkManageEmployeeDetails" runat="server" Text="Manage Employee Details" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkManageLeaveRecords" runat="server" Text="Manage Leave Records" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkManageOnDutyRecords" runat="server" Text="Manage On Duty Records" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkManagePunchRecords" runat="server" Text="Manage Punch Records" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkShiftScheduling" runat="server" Text="Shift Scheduling" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkMasterDetails" runat="server" Text="Master Details" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkManageDeviceDetails" runat="server" Text="Manage Device Details" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkDeviceManager" runat="server" Text="Device Manager" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkCalculateAttendance" runat="server" Text="Calculate Attendance" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkFreezeAttendance" runat="server" Text="Freeze Attendance" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkGenerateReoprts" runat="server" Text="Generate Reports" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkImportEmployeeRecords" runat="server" Text="Import Employee Records" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkExportEmployeeRecords" runat="server" Text="Export Employee Records" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkUploadEmployees" runat="server" Text="Upload Employees" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkImportUserPics" runat="server" Text="Import User Pictures" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkImportUsersfromUSB" runat="server" Text="Import Users from USB" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkImportTransactionsfromUSB" runat="server" Text="Import Transactions from USB" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkBackupRestoreLogs" runat="server" Text="Backup / Restore Logs" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkBackupDatabase" runat="server" Text="Backup Database" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkSystemUserManagement" runat="server" Text="System User Management" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkEmailerSetup" runat="server" Text="Emailer Setup" /></td></tr>
<tr><td colspan="2"><asp:Literal ID="ltlMessage" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" /></td></tr>
</table>
</asp:Content>
