Partial Public Class Main
    
    '''<summary>
    '''Head1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    
    '''<summary>
    '''lnkLogOff control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lnkLogOff As Global.System.Web.UI.WebControls.LinkButton
    
    '''<summary>
    '''Manage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Manage As Global.OboutInc.SlideMenu.Parent
    
    '''<summary>
    '''EmployeeList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents EmployeeList As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ShiftScheduling control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ShiftScheduling As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''LeaveRecords control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LeaveRecords As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''LeaveSummary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LeaveSummary As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ODRecords control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ODRecords As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''PunchRecords control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PunchRecords As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''AttendanceLogs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AttendanceLogs As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''DeviceList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DeviceList As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''DeviceOperations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DeviceOperations As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''DeviceTransactions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DeviceTransactions As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''Masters control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Masters As Global.OboutInc.SlideMenu.Parent
    
    '''<summary>
    '''Companies control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Companies As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''Departments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Departments As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''Holidays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Holidays As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''HolidayGroups control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HolidayGroups As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ShiftTypes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ShiftTypes As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''LeaveTypes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LeaveTypes As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''AttendanceRules control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AttendanceRules As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''Designations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Designations As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''EmploymentTypes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents EmploymentTypes As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''MasterSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MasterSettings As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ShiftRosters control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ShiftRosters As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''Reports control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Reports As Global.OboutInc.SlideMenu.Parent
    
    '''<summary>
    '''CalculateAttendance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CalculateAttendance As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''FreezeAttendance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents FreezeAttendance As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''DailyReports control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DailyReports As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''MonthlyReports control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MonthlyReports As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''YearlyReports control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents YearlyReports As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''LeaveRecordsReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LeaveRecordsReport As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''OnDutyRecordsReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents OnDutyRecordsReport As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''PunchRecordsReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PunchRecordsReport As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''PunchReportbyDateTimeReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PunchReportbyDateTimeReport As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''Tools control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Tools As Global.OboutInc.SlideMenu.Parent
    
    '''<summary>
    '''ImportEmployeesPersonal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImportEmployeesPersonal As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ExportEmployeesOfficial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ExportEmployeesOfficial As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ImportEmployeesOfficial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImportEmployeesOfficial As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ExportEmployeesPersonal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ExportEmployeesPersonal As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ImportUsersfromUSB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImportUsersfromUSB As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ImportTransactionfromUSB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImportTransactionfromUSB As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''BackupRestoreLogs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BackupRestoreLogs As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''Admin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Admin As Global.OboutInc.SlideMenu.Parent
    
    '''<summary>
    '''SystemUsers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SystemUsers As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''Roles control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Roles As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''EmailerSetup control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents EmailerSetup As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''ChangePassword control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ChangePassword As Global.OboutInc.SlideMenu.Child
    
    '''<summary>
    '''osm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents osm As Global.OboutInc.SlideMenu.SlideMenu
    
    '''<summary>
    '''iframeContent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents iframeContent As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    
    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
