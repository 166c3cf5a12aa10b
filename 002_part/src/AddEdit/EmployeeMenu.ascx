<%@ Control Language="VB" AutoEventWireup="false" Inherits="AddEdit_EmployeeMenu" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<table><tr id="trEmployee" runat="server"><td>Employee: <asp:Label ID="lblEmployeeId" runat="server" /> <asp:Label ID="lblEmployeeName" runat="server" /></td></tr></table>
<oem:EasyMenu ID="EasymenuTabStrip" runat="server">
<oem:MenuItem ID="EditEmployee" runat="server" Text="Official" OnClientClick="location.href='EditEmployee.aspx'+location.search;return false" />
<oem:MenuItem ID="EditEmployeePersonal" runat="server" Text="Personal" OnClientClick="location.href='EditEmployeePersonal.aspx'+location.search;return false" />
<oem:MenuItem ID="EmployeeDocuments" runat="server" Text="Documents" OnClientClick="location.href='EmployeeDocuments.aspx'+location.search;return false" />
<oem:MenuItem ID="EmployeePayslipDocuments" runat="server" Text="Payslips" OnClientClick="location.href='EmployeePayslipDocuments.aspx'+location.search;return false" />
<oem:MenuItem ID="EmployeeLeaveRecords" runat="server" Text="Leave Records" OnClientClick="location.href='EmployeeLeaveRecords.aspx'+location.search;return false" />
<oem:MenuItem ID="EmployeeLeaveSummary" runat="server" Text="Leave Summary" OnClientClick="location.href='EmployeeLeaveSummary.aspx'+location.search;return false" />
<oem:MenuItem ID="EmployeeShiftSchedule" runat="server" Text="Shift Schedule" OnClientClick="location.href='EmployeeShiftSchedule.aspx'+location.search;return false" />
<oem:MenuItem ID="EmployeeOnDutyRecords" runat="server" Text="On Duty" OnClientClick="location.href='EmployeeOnDutyRecords.aspx'+location.search;return false" />
<oem:MenuItem ID="EmployeePunchRecords" runat="server" Text="Punches" OnClientClick="location.href='EmployeePunchRecords.aspx'+location.search;return false" />
<oem:MenuItem ID="EmployeeAttendanceLogs" runat="server" Text="Attendance" OnClientClick="location.href='EmployeeAttendanceLogs.aspx'+location.search;return false" />
<oem:MenuItem ID="EmployeeAuditLog" runat="server" Text="Audit Log" OnClientClick="location.href='EmployeeAuditLog.aspx'+location.search;return false" />
</oem:EasyMenu>
