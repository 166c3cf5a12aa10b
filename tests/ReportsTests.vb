''' <summary>GenerateReport: each report type downloaded as CSV over HTTP from employees, punches, leave and on-duty records of March 2025 made here, and the limits on its form.</summary>
Public Class ReportsTests

    ''' <summary>
    ''' This is the prefix of the content page's control names; Report adds it to each field name it
    ''' is given.
    ''' </summary>
    Private Const P As String = "ctl00$ContentPlaceHolder1$"
    ''' <summary>
    ''' Six hex characters of a new Guid keep this class's codes and names apart from those of other
    ''' runs.
    ''' </summary>
    Private Shared ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
    Private Shared ReadOnly E1 As String = "A" & Tag, E2 As String = "B" & Tag
    ''' <summary>
    ''' The shared constructor sets this once, and Report selects it on every report form.
    ''' </summary>
    Private Shared ReadOnly Company As Integer

    ''' <summary>
    ''' Writes the test data straight into the database through DatabaseOp rather than through
    ''' pages, once before any test of the class.
    ''' </summary>
    Shared Sub New()
        ' The library reads the site's db.dat, copied beside the test assembly.
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Walks up from the output folder until an ancestor holds the file; if none does, dir
        ' reaches Nothing and the loop throws.
        Do Until File.Exists(Path.Combine(dir.FullName, "002_part/src/db.dat"))
            dir = dir.Parent
        Loop
        File.Copy(Path.Combine(dir.FullName, "002_part/src/db.dat"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "db.dat"), True)
        ' Each Add returns what DatabaseOp.Insert returns, and the code below uses it as the new
        ' row's key.
        Company = Add("Companies", "CompanyName", "Co " & Tag)
        Dim dept = Add("Departments", "CompanyId, DepartmentName, Grade", Company, "Sales " & Tag, 4)
        Dim device = Add("Devices", "DeviceName", "Gate " & Tag)
        Dim leaveType = Add("LeaveTypes", "LeaveType, LeaveTypeCode", "Casual " & Tag, "R" & Tag)
        Dim id1 = Add("Employees", "EmployeeId, EmployeeName, CompanyId, DepartmentId", E1, "Ann " & Tag, Company, dept)
        Dim id2 = Add("Employees", "EmployeeId, EmployeeName, CompanyId, DepartmentId", E2, "Bob " & Tag, Company, dept)
        ' Each string holds a code, a day of March and a time: E1 punches on the 3rd and 4th, E2
        ' only on the 3rd. For example, "03 09:05" becomes 2025-03-03 09:05.
        For Each punch In {E1 & " 03 09:05", E1 & " 03 18:10", E2 & " 03 08:40", E2 & " 03 17:30", E1 & " 04 09:00", E1 & " 04 18:00"}
            Dim s = punch.Split(" "c)
            ' UserId holds the employee code, not the internal Id.
            Add("DeviceLogs", "DeviceId, UserId, LogDate, DownloadDate", device, s(0), Date.Parse("2025-03-" & s(1) & " " & s(2)), #3/5/2025 8:00:00 PM#)
        Next
        ' E2 has an approved day of leave on 4 March; E1's leave on 6 March has no status,
        ' approver or approval date.
        Add("EmployeeLeaves", "EmployeeId, LeaveTypeId, FromDate, ToDate, TotalLeave, Reason, Status, ApprovedBy, ApprovedDate", id2, leaveType, #3/4/2025#, #3/4/2025#, 1, "Family", "Approved", "Admin", #3/1/2025#)
        Add("EmployeeLeaves", "EmployeeId, LeaveTypeId, FromDate, ToDate, TotalLeave, Reason", id1, leaveType, #3/6/2025#, #3/6/2025#, 1, "Trip")
        Add("EmployeeOnDutyRecords", "EmployeeId, FromDate, ToDate, InTime, OutTime, Reason, Status", id1, #3/7/2025#, #3/7/2025#, #3/7/2025 10:00:00 AM#, #3/7/2025 4:00:00 PM#, "Client visit", "Approved")
    End Sub

    Private Shared Function Add(ByVal table As String, ByVal cols As String, ByVal ParamArray vals() As Object) As Integer
        ' There is one "?" per value, so the values go as parameters while the table and column
        ' names are joined into the text. For example, Add("Companies", "CompanyName", x) runs
        ' INSERT INTO Companies (CompanyName) VALUES (?).
        Return DatabaseOp.Insert("INSERT INTO " & table & " (" & cols & ") VALUES (" & String.Join(",", vals.Select(Function(v) "?")) & ")", vals)
    End Function

    ''' <summary>Opens the report type for the test's company, posts the fields (names without the content prefix) with CSV and Generate; returns the client.</summary>
    Private Shared Function Report(ByVal type As String, ByVal ParamArray pairs() As String) As Web
        Dim w = Web.Admin()
        ' The path is relative and resolves against the client's current Url, or Root when there
        ' is none yet.
        w.Get("GenerateReport.aspx?ReportType=" & type)
        ' The company is chosen by postback first, so the page holds that company's lists before
        ' the fields are posted.
        w.Post("__EVENTTARGET", P & "drpCompany", P & "drpCompany", CStr(Company))
        ' Names sit at even indices and get the prefix, while values at odd indices pass
        ' unchanged; for example, ("txtEmployeeId", Tag) becomes (P & "txtEmployeeId", Tag).
        w.Post(pairs.Select(Function(x, i) If(i Mod 2 = 0, P & x, x)).Concat({P & "RadioButtonList1", "CSV", P & "btnOK", "Generate"}).ToArray())
        Return w
    End Function

    ''' <summary>The rows of the file's data source (after its name line and header line) as column → value.</summary>
    Private Shared Function DataOf(ByVal csv As String, ByVal source As String) As List(Of Dictionary(Of String, String))
        ' Accepts CRLF or LF line ends; the block starts after the line naming the data source and
        ' ends at the first blank line.
        Dim lines = csv.Split({vbCrLf, vbLf}, StringSplitOptions.None).SkipWhile(Function(l) l <> "ReportDataSet_" & source).Skip(1).TakeWhile(Function(l) l <> "").ToList()
        Dim head = lines(0).Split(","c)
        ' Zip pairs each header with the value in the same position and stops at the shorter of
        ' the two.
        Return lines.Skip(1).Select(Function(l) head.Zip(l.Split(","c), Function(h, v) New With {h, v}).ToDictionary(Function(x) x.h, Function(x) x.v)).ToList()
    End Function

    Private Shared Function RowOf(ByVal rows As List(Of Dictionary(Of String, String)), ByVal code As String, Optional ByVal key As String = "EmployeeId") As Dictionary(Of String, String)
        ' Single throws unless exactly one row holds the value.
        Return rows.Single(Function(r) r(key) = code)
    End Function

    <Fact>
    Public Sub DailyReportListsEachEmployeesStatusAndTimesOfTheDay()
        ' On 4 March E1 punched at 09:00 and 18:00, so E1 is Present; E2 has an approved leave
        ' that day.
        Dim rows = DataOf(Report("DailyReports", "DTFromDate", "04/Mar/2025", "DTToDate", "04/Mar/2025", "txtEmployeeId", Tag, "chkRecalculate", "on").Html, "DailyAttendance")
        Assert.Equal({"04-Mar-2025", "Present", "09:00", "18:00", "Sales " & Tag}, {"AttendanceDate", "Status", "InTime", "OutTime", "Departmentname"}.Select(Function(c) RowOf(rows, E1)(c)))
        Assert.Equal("Leave", RowOf(rows, E2)("Status"))
    End Sub

    <Fact>
    Public Sub MonthlyReportListsTheMonthsDaysPerEmployeeOver31DaysAtMost()
        ' The range runs to 10 April, but the report's ToDate is cut to 31 March.
        Dim csv = Report("MonthlyReports", "DTFromDate", "01/Mar/2025", "DTToDate", "10/Apr/2025", "txtEmployeeId", Tag, "chkRecalculate", "on").Html, rows = DataOf(csv, "MonthlyStatusTable")
        Assert.Contains("ToDate,31-Mar-2025", csv)
        ' Day 3 runs from 09:05 to 18:10, which is 9:05; day 5 has no punch, so it shows A.
        Assert.Equal({"Mar-2025", "P", "09:05", "18:10", "9:05", "A"}, {"AttendanceMonth", "Status3", "In3", "Out3", "Duration3", "Status5"}.Select(Function(c) RowOf(rows, E1)(c)))
        ' E2's approved leave on 4 March gives L and a leave count of 1.
        Assert.Equal({"L", "1"}, {"Status4", "Leave"}.Select(Function(c) RowOf(rows, E2)(c)))
    End Sub

    <Fact>
    Public Sub YearlySummaryListsTheCountsPerEmployee()
        Dim rows = DataOf(Report("YearlyReports", "DTFromDate", "2025", "txtEmployeeId", Tag, "chkRecalculate", "on").Html, "YearlySummary")
        ' E2's single day of punches, 08:40 to 17:30, counts once as present and once as early
        ' going; LeaveDetails lists the type and its count.
        Assert.Equal({"2025", "1", "1", "Casual " & Tag & ":1 "}, {"Year", "PresentCount", "EarlyGoingCount", "LeaveDetails"}.Select(Function(c) RowOf(rows, E2)(c)))
    End Sub

    <Fact>
    Public Sub PunchLeaveAndOnDutyReportsListTheirRecords()
        ' Both dates mean 3 March, written two ways; E1 and E2 have two punches each, making 4.
        Dim punches = DataOf(Report("PunchRecordsReport", "DTFromDate", "2025-03-03", "DTToDate", "03/Mar/2025", "txtEmployeeId", Tag).Html, "PunchLogs")
        Assert.Equal(4, punches.Count)
        ' The row is keyed by LogDate because E1 has two punches that day.
        Assert.Equal({E1, "Sales " & Tag, "Gate " & Tag}, {"EmployeeId", "Department", "DeviceName"}.Select(Function(c) RowOf(punches, "2025-03-03 09:05:00", "LogDate")(c)))
        Dim leaves = DataOf(Report("LeaveRecordsReport", "DTFromDate", "01/Mar/2025", "DTToDate", "31/Mar/2025", "txtEmployeeId", Tag).Html, "Records")
        Assert.Equal({"2025-03-04 00:00:00", "Casual " & Tag, "Approved", "2025-03-01 00:00:00"}, {"Fromdate", "RecordType", "Status", "ApprovedDate"}.Select(Function(c) RowOf(leaves, E2)(c)))
        ' E1's leave was inserted with no status, and the report shows it as Applied with an empty
        ' approval date.
        Assert.Equal({"Trip", "Applied", ""}, {"Reason", "Status", "ApprovedDate"}.Select(Function(c) RowOf(leaves, E1)(c)))
        Dim duties = DataOf(Report("OnDutyRecordsReport", "DTFromDate", "01/Mar/2025", "DTToDate", "31/Mar/2025", "txtEmployeeId", Tag).Html, "Records")
        ' Single also asserts that only E1's one on-duty record falls in March.
        Assert.Equal({"2025-03-07 10:00:00", "2025-03-07 16:00:00", "Client visit"}, {"InTime", "OutTime", "Reason"}.Select(Function(c) duties.Single()(c)))
    End Sub

    <Fact>
    Public Sub PunchReportByDateAndTimeListsThePunchesWithinTheInterval()
        ' Around 09:10 with interval 20, E1's 09:05 is 5 minutes away and listed, while E2's 08:40
        ' is 30 minutes away.
        Dim rows = DataOf(Report("PunchReportbyDateTimeReport", "txtAttDate", "03/Mar/2025", "drpTimeHr", "09", "drpTimeMin", "10", "txtInterval", "20", "txtEmployeeId", Tag).Html, "DailyAttendance")
        Assert.Equal({"Punched", "09:05:00;"}, {"Status", "PunchRecords"}.Select(Function(c) RowOf(rows, E1)(c)))
        Assert.Equal("Not Punched", RowOf(rows, E2)("Status"))
    End Sub

    <Fact>
    Public Sub Over25DepartmentsGetTheirMessage()
        ' A fresh company makes its department list hold only the 27 departments added here.
        Dim many = Add("Companies", "CompanyName", "Many " & Tag), w = Web.Admin()
        Dim ids = Enumerable.Range(1, 27).Select(Function(i) Add("Departments", "CompanyId, DepartmentName", many, "D" & i)).ToList()
        w.Get("GenerateReport.aspx?ReportType=LeaveRecordsReport")
        w.Post("__EVENTTARGET", P & "drpCompany", P & "drpCompany", CStr(many))
        ' The page keeps its list's first choice; form names ignore case, so 25 more spellings of the list's name post 25 more choices.
        Dim name = P & "lstDepartments", letters = Enumerable.Range(0, name.Length).Where(Function(j) Char.IsLower(name(j))).ToList()
        ' For i from 1 to 25, the character at letters(i) is upper-cased and ids(i) is posted
        ' under that spelling; with the kept first choice this makes 26 departments, one over the
        ' limit.
        w.Post(Enumerable.Range(1, 25).SelectMany(Function(i) {name.Substring(0, letters(i)) & Char.ToUpper(name(letters(i))) & name.Substring(letters(i) + 1), CStr(ids(i))}).Concat({P & "btnOK", "Generate"}).ToArray())
        Assert.Contains("Maximum 25 departments can be selected", w.Html)
    End Sub

End Class
