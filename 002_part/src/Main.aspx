<%@ Page Language="VB" AutoEventWireup="false" Inherits="Main" %>
<%@ Register TagPrefix="osm" Namespace="OboutInc.SlideMenu" Assembly="Obout" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Attendance</title></head>
<body>
<form id="form1" runat="server">
<table style="width:100%;height:95vh"><tr>
<td style="width:220px;vertical-align:top">
<asp:LinkButton ID="lnkLogOff" runat="server" Text="Log Off" />
<osm:SlideMenu ID="osm" runat="server" AutoPostBack="true">
  <osm:Parent ID="Manage" runat="server" Text="Manage" />
  <osm:Child ID="EmployeeList" runat="server" Text="Employee List" />
  <osm:Child ID="ShiftScheduling" runat="server" Text="Shift Scheduling" />
  <osm:Child ID="LeaveRecords" runat="server" Text="Leave Records" />
  <osm:Child ID="LeaveSummary" runat="server" Text="Leave Summary" />
  <osm:Child ID="ODRecords" runat="server" Text="OD Records" />
  <osm:Child ID="PunchRecords" runat="server" Text="Punch Records" />
  <osm:Child ID="AttendanceLogs" runat="server" Text="Attendance Logs" />
  <osm:Child ID="DeviceList" runat="server" Text="Device List" />
  <osm:Child ID="DeviceOperations" runat="server" Text="Device Operations" />
  <osm:Child ID="DeviceTransactions" runat="server" Text="Device Transactions" />
  <osm:Parent ID="Masters" runat="server" Text="Masters" />
  <osm:Child ID="Companies" runat="server" Text="Companies" />
  <osm:Child ID="Departments" runat="server" Text="Departments" />
  <osm:Child ID="Holidays" runat="server" Text="Holidays" />
  <osm:Child ID="HolidayGroups" runat="server" Text="Holiday Groups" />
  <osm:Child ID="ShiftTypes" runat="server" Text="Shift Types" />
  <osm:Child ID="LeaveTypes" runat="server" Text="Leave Types" />
  <osm:Child ID="AttendanceRules" runat="server" Text="Attendance Rules" />
  <osm:Child ID="Designations" runat="server" Text="Designations" />
  <osm:Child ID="EmploymentTypes" runat="server" Text="Employment Types" />
  <osm:Child ID="MasterSettings" runat="server" Text="Master Settings" />
  <osm:Child ID="ShiftRosters" runat="server" Text="Shift Rosters" />
  <osm:Parent ID="Reports" runat="server" Text="Reports" />
  <osm:Child ID="CalculateAttendance" runat="server" Text="Calculate Attendance" />
  <osm:Child ID="FreezeAttendance" runat="server" Text="Freeze Attendance" />
  <osm:Child ID="DailyReports" runat="server" Text="Daily Reports" />
  <osm:Child ID="MonthlyReports" runat="server" Text="Monthly Reports" />
  <osm:Child ID="YearlyReports" runat="server" Text="Yearly Reports" />
  <osm:Child ID="LeaveRecordsReport" runat="server" Text="Leave Records Report" />
  <osm:Child ID="OnDutyRecordsReport" runat="server" Text="On Duty Records Report" />
  <osm:Child ID="PunchRecordsReport" runat="server" Text="Punch Records Report" />
  <osm:Child ID="PunchReportbyDateTimeReport" runat="server" Text="Punch Reportby Date Time Report" />
  <osm:Parent ID="Tools" runat="server" Text="Tools" />
  <osm:Child ID="ImportEmployeesPersonal" runat="server" Text="Import Employees Personal" />
  <osm:Child ID="ExportEmployeesOfficial" runat="server" Text="Export Employees Official" />
  <osm:Child ID="ImportEmployeesOfficial" runat="server" Text="Import Employees Official" />
  <osm:Child ID="ExportEmployeesPersonal" runat="server" Text="Export Employees Personal" />
  <osm:Child ID="ImportUsersfromUSB" runat="server" Text="Import Usersfrom USB" />
  <osm:Child ID="ImportTransactionfromUSB" runat="server" Text="Import Transactionfrom USB" />
  <osm:Child ID="BackupRestoreLogs" runat="server" Text="Backup Restore Logs" />
  <osm:Parent ID="Admin" runat="server" Text="Admin" />
  <osm:Child ID="SystemUsers" runat="server" Text="System Users" />
  <osm:Child ID="Roles" runat="server" Text="Roles" />
  <osm:Child ID="EmailerSetup" runat="server" Text="Emailer Setup" />
  <osm:Child ID="ChangePassword" runat="server" Text="Change Password" />
</osm:SlideMenu>
</td>
<td style="vertical-align:top"><iframe id="iframeContent" runat="server" name="iframeContent" style="width:100%;height:100%;border:0"></iframe></td>
</tr></table>
</form>
</body>
</html>
