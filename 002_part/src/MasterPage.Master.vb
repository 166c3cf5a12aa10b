Imports OboutInc
Partial Class MasterPage
    Inherits System.Web.UI.MasterPage
    ''' <summary>
    ''' Assigned in Page_Init, so the menu already exists when Page_Load runs.
    ''' </summary>
    Dim osm As OboutInc.SlideMenu.SlideMenu
    ''' <summary>
    ''' Without a Handles clause, this handler runs only through ASP.NET's name-based event wiring.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Items are added only on the first request; later postbacks use the same control,
        ' recreated in Page_Init with the same ID.
        If Not Page.IsPostBack Then
            ' AutoPostBack makes choosing a menu item post the page back.
            osm.AutoPostBack = True
            osm.StyleFolder = "obout/slidemenu/styles/xp_true"

            ' The first argument is the item ID and the second is its caption, and AddChild calls
            ' are placed directly after the parent they belong under.
            osm.AddParent("Manage", "Manage")
            osm.AddChild("PunchRecords", "Punch Records")
            osm.AddChild("OD Records", "OD Records")
            osm.AddChild("Leave Records", "Leave Records")
            osm.AddChild("Shift Scheduling", "Shift Scheduling")
            osm.AddChild("Employee List", "Employee List")
            osm.AddChild("Device List", "Device List")
            osm.AddChild("Device Transactions", "Device Transactions")
            osm.AddParent("Masters", "Masters")
            osm.AddChild("Companies", "Companies")
            osm.AddChild("Departments", "Departments")
            osm.AddChild("Holidays", "Holidays")
            osm.AddChild("HolidayGroups", "HolidayGroups")
            osm.AddChild("ShiftTypes", "Shift Types")
            osm.AddChild("LeaveTypes", "Leave Types")
            osm.AddChild("AttendanceRules", "Attendance Rules")
            osm.AddChild("Designations", "Designations")
            osm.AddChild("EmploymentTypes", "Employment Types")
            osm.AddChild("MasterSettings", "Master Settings")
            osm.AddParent("Reports", "Reports")
            osm.AddChild("CalculateAttendance", "Calculate Attendance")
            osm.AddChild("FreezeAttendance", "Freeze Attendance")
            osm.AddChild("DailyReports", "Daily Reports")
            osm.AddChild("MonthlyReports", "Monthly Reports")
            osm.AddChild("YearlyReports", "Yearly Reports")
            ' The ID "LeaveRecords" differs from "Leave Records" under Manage, so the two items
            ' stay distinct even though their captions are the same.
            osm.AddChild("LeaveRecords", "Leave Records")
            osm.AddChild("OnDutyRecords", "OnDuty Records")
            ' "PunchRecords1" is used because "PunchRecords" is already the ID of the Punch
            ' Records item under Manage.
            osm.AddChild("PunchRecords1", "Punch Records")
            osm.AddChild("PunchReportbyDateTime", "Punch Report by Date Time")
            osm.AddParent("Tools", "Tools")
            osm.AddChild("ImportEmployees", "Import Employees")
            osm.AddChild("ExportEmployees", "Export Employees")
            osm.AddChild("ImportUsers fromUSB", "Import Users from USB")
            osm.AddChild("ImportTransactionfrom USB", "Import Transaction from USB")
            osm.AddChild("ImportEmployeesPictures", "Import Employees Pictures")
            osm.AddParent("Admin", "Admin")
            osm.AddChild("SystemUsers", "System Users")
            osm.AddChild("Roles", "Roles")

            ' Manage is the section selected when the menu first appears.
            osm.SelectedId = "Manage"
        End If
    End Sub

    ''' <summary>
    ''' The menu is created and added on every request, postbacks included, so it is in the control
    ''' tree before view state and posted data are processed.
    ''' </summary>
    Protected Sub Page_Init(ByVal o As Object, ByVal e As EventArgs)
        '* NOTE: always assign the ID's of the control before adding to parent
        osm = New OboutInc.SlideMenu.SlideMenu()
        osm.ID = "xp_true"
        SMPlaceholder.Controls.Add(osm)
    End Sub
End Class
