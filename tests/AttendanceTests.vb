''' <summary>Shift scheduling, attendance calculation and the attendance logs: the jobs over HTTP, and the calculation's rules against the database.</summary>
Public Class AttendanceTests

    ''' <summary>
    ''' Prefix ASP.NET gives the names of controls inside the master page's ContentPlaceHolder1, so
    ''' P &amp; "drpMonth" posts the month dropdown.
    ''' </summary>
    Private Const P As String = "ctl00$ContentPlaceHolder1$"
    ''' <summary>
    ''' Six hex characters of a fresh GUID, fixed for the run; leave types carry it in their name
    ''' and code because they are made without any company, so runs on one database would otherwise
    ''' repeat them.
    ''' </summary>
    Private Shared ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)

    Shared Sub New()
        ' The library reads the site's db.dat beside the test assembly.
        Dim root As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory), dat = Web.Root
        ' Walks up from the assembly's folder to the first ancestor holding 002_part/src/db.dat
        ' and copies it over any older copy; if no ancestor has it, Parent runs out to Nothing and
        ' the loop throws.
        Do Until File.Exists(Path.Combine(root.FullName, "002_part/src/db.dat"))
            root = root.Parent
        Loop
        File.Copy(Path.Combine(root.FullName, "002_part/src/db.dat"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "db.dat"), True)
    End Sub

    Private Shared Function Add(ByVal table As String, ByVal cols As String, ByVal ParamArray vals() As Object) As Integer
        ' Builds one ? per value, so Add("T", "a, b", 1, 2) runs "INSERT INTO T (a, b) VALUES
        ' (?,?)" with 1 and 2 as parameters; cols must name as many columns as vals holds, and
        ' callers take the result as the new row's Id.
        Return DatabaseOp.Insert("INSERT INTO " & table & " (" & cols & ") VALUES (" & String.Join(",", vals.Select(Function(v) "?")) & ")", vals)
    End Function

    Private Shared Function At(ByVal s As String) As DateTime
        ' Needs exactly "yyyy-MM-dd HH:mm" in the invariant culture; seconds or a one-digit hour
        ' throw a FormatException.
        Return DateTime.ParseExact(s, "yyyy-MM-dd HH:mm", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The shift (made once) of "HH:mm-HH:mm", night flag and optional break "HH:mm-HH:mm"; returns its code.</summary>
    Private Shared Function Shift(ByVal times As String, Optional ByVal night As Integer = 0, Optional ByVal break As String = "") As String
        ' The code is "AT" plus every digit of the arguments, so equal arguments give one shift:
        ' "09:00-18:00", night 0, break "13:00-14:00" gives AT09001800013001400; with no break,
        ' the break times copy the shift's begin and end and IsBreak1 is 0.
        Dim code = "AT" & Regex.Replace(times & night & break, "[^0-9]", ""), t = times.Split("-"c), b = If(break = "", t, break.Split("-"c))
        ' Inserted only when the code is new, so tests and runs share one row per shift; its name
        ' is its code and every time is put on 2000-01-01.
        If CInt(DatabaseOp.Scalar("SELECT COUNT(*) FROM Shifts WHERE ShiftCode = ?", code)) = 0 Then Add("Shifts", "Shift, ShiftCode, IsNightShift, BeginTime, EndTime, " &
            "IsBreak1, Break1BeginTime, Break1EndTime", code, code, night, At("2000-01-01 " & t(0)), At("2000-01-01 " & t(1)), If(break = "", 0, 1), At("2000-01-01 " & b(0)), At("2000-01-01 " & b(1)))
        Return code
    End Function

    Private Shared Function Rule(ByVal late As Integer, ByVal early As Integer, Optional ByVal formula As String = "First and Last Punch", Optional ByVal absentBelow As Integer = 0,
            Optional ByVal halfBelow As Integer = 0, Optional ByVal deduct As Integer = 0, Optional ByVal weeklyOff As String = "", Optional ByVal halfDay As String = "") As Integer
        ' absentBelow fills FullDayDuration and halfBelow HalfDayDuration; weeklyOff and halfDay
        ' are a weekday followed by five True/False flags, each ended by a semicolon.
        Return Add("AttendanceRules", "AttendanceRule, LateComingGraceTime, EarlyGoingGraceTime, AttendanceFormula, FullDayDuration, HalfDayDuration, DeductBreakHrs, WeeklyOff1, WeeklyHalfDay",
            Web.Unique("R"), late, early, formula, absentBelow, halfBelow, deduct, weeklyOff, halfDay)
    End Function

    ''' <summary>An employee of the company's department on the shift and rule, with punches ("yyyy-MM-dd HH:mm"); returns Id and code.</summary>
    Private Shared Function Employee(ByVal company As Integer, ByVal dept As Integer, ByVal shiftCode As String, ByVal rule As Integer, ByVal ParamArray punches() As String) As Tuple(Of Integer, String)
        ' The code is both the EmployeeId column and the UserId of the punches in DeviceLogs,
        ' which ties them together; Item1 is the row Id that leaves, on-duty records and pages
        ' take.
        Dim code = Web.Unique("E")
        ' The shift is looked up by its code, so Shift must have made it first.
        Dim id = Add("Employees", "EmployeeId, EmployeeName, CompanyId, DepartmentId, EmployeeStatus, ShiftId, AttendanceRuleId", code, "Name " & code, company, dept, "Active",
            DatabaseOp.Scalar("SELECT ShiftId FROM Shifts WHERE ShiftCode = ?", shiftCode), rule)
        For Each punch In punches
            Add("DeviceLogs", "UserId, LogDate", code, At(punch))
        Next
        Return Tuple.Create(id, code)
    End Function

    Private Shared Function Company(ByRef dept As Integer) As Integer
        Dim id = Add("Companies", "CompanyName", Web.Unique("C"))
        dept = Add("Departments", "CompanyId, DepartmentName", id, Web.Unique("D"))
        Return id
    End Function

    ''' <summary>Calculates the employee's days from..to as CalculateAttendance does, and returns them by day of the month.</summary>
    Private Shared Function Calculate(ByVal company As Integer, ByVal code As String, ByVal from As String, ByVal [to] As String) As Dictionary(Of Integer, DataRow)
        ' Same steps as the page: load the company's data for the code and range, take the first
        ' loaded employee's Id, calculate, then load that employee's attendance logs into ds.
        Dim am As New AttendanceManagement, ds As DataSet = Nothing, f = CDate(from), t = CDate([to])
        am.LoadAttendanceDataSet(company, "", code, 1, "", 0, ds, f, t)
        Dim id = CInt(ds.Tables("Employees").Rows(0)("Id"))
        am.CalculateEmployeeAttendance(id, ds, f, t, True, True)
        am.LoadEmployeeAttendanceLogs(id, code, ds, f, t)
        ' Keyed by day of month, so a range holding the same day number in two months makes
        ' ToDictionary throw on the duplicate key.
        Return ds.Tables("Attendance").Rows.Cast(Of DataRow)().ToDictionary(Function(r) CDate(r("AttendanceDate")).Day)
    End Function

    ''' <summary>The cells of the grid's rows on the page.</summary>
    Private Shared Function Grid(ByVal html As String) As List(Of String())
        ' grid1 must sit in the opening tag, since [^>]* stops at its end; the lazy .*? stops at
        ' the first </table>, so a table nested in the grid would cut it short.
        Dim table = Regex.Match(html, "<table[^>]*grid1.*?</table>", RegexOptions.Singleline).Value
        ' Only bare <tr> and <td> tags count; Skip(1) drops the first such row as the header, and
        ' each cell loses its inner tags and outer spaces, so a link cell gives its text.
        Return Regex.Matches(table, "<tr>(.*?)</tr>", RegexOptions.Singleline).Cast(Of Match)().Skip(1).Select(Function(r) Regex.Matches(r.Groups(1).Value,
            "<td>(.*?)</td>", RegexOptions.Singleline).Cast(Of Match)().Select(Function(c) Regex.Replace(c.Groups(1).Value, "<[^>]+>", "").Trim()).ToArray()).ToList()
    End Function

    <Fact>
    Public Sub ShiftsScheduledForAMonthShowOnTheEmployeesTab()
        ' The employee's own shift is the day shift, yet an unscheduled day shows an empty cell;
        ' only the scheduled night code appears.
        Dim dept As Integer, comp = Company(dept), code = Shift("22:00-06:00", 1), emp = Employee(comp, dept, Shift("09:00-18:00"), Rule(0, 0))
        Dim w = Web.Admin()
        w.Get("ShiftScheduling.aspx")
        ' May 2031 has 31 days, and the txtId filter leaves just this employee's row.
        w.Post(P & "drpMonth", "5", P & "drpYear", "2031", P & "txtId", emp.Item2, P & "btnGo", "Go")
        Assert.Single(Grid(w.Html))
        ' What the Edit link's script fills in: the employee and each day's shift ("-" for none).
        w.Post(Enumerable.Range(1, 31).SelectMany(Function(d) {P & "DropDownList" & d, If(d Mod 30 = 1, code, "-")}).Concat(
            {P & "ipEditId", emp.Item1.ToString(), P & "UpdateShift", "Update Shift"}).ToArray())
        ' d Mod 30 = 1 picks days 1 and 31; day d is cell d + 2, so cells 3 and 33 hold the night
        ' code and cell 4, day 2, is empty.
        Dim row = Grid(w.Html).Single()
        Assert.Equal({emp.Item2, code, "", code}, {row(1), row(3), row(4), row(33)})
        ' The employee's own schedule page for that month shows the same days in the same cells.
        w.Get("AddEdit/employee/EmployeeShiftSchedule.aspx?EmployeeId=" & emp.Item1 & "&EmpODYear=2031&EmpODMonth=5")
        row = Grid(w.Html).Single()
        Assert.Equal({code, "", code}, {row(3), row(4), row(33)})
    End Sub

    <Fact>
    Public Sub CalculatesACompanysDepartmentOverARangeAndRefusesAFrozenMonth()
        ' Two departments of one company; only dept is calculated, so the employee in other must
        ' get no days, which the Assert.All over the logs checks.
        Dim dept As Integer, comp = Company(dept), other = Add("Departments", "CompanyId, DepartmentName", comp, Web.Unique("D"))
        Dim shiftCode = Shift("09:00-18:00"), rl = Rule(5, 5, absentBelow:=240, halfBelow:=480, weeklyOff:="Sunday;True;True;True;True;True;")
        ' On Monday 3 March 09:20 is 20 minutes late and 17:30 is 30 early, both past the 5-minute
        ' grace; under First and Last Punch the 12:00 punch drops out and work is 8:10, 490
        ' minutes, at least the 480 that makes a full Present.
        Dim emp = Employee(comp, dept, shiftCode, rl, "2031-03-03 09:20", "2031-03-03 12:00", "2031-03-03 17:30")
        Employee(comp, other, shiftCode, rl, "2031-03-03 09:00")
        Dim group = Add("HolidayGroups", "HolidayGroupName", Web.Unique("G"))
        ' The 5 March holiday reaches the employee through its OptionalHolidayGroupId1.
        DatabaseOp.Execute("UPDATE Employees SET OptionalHolidayGroupId1 = ? WHERE Id = ?", group, emp.Item1)
        Add("Holidays", "Holiday, HolidayDate, HolidayGroupId", "Feast", CDate("2031-03-05"), group)
        Dim leaveType = Add("LeaveTypes", "LeaveType, LeaveTypeCode", "Casual " & Tag, "C" & Tag)
        ' An approved one-day leave on 6 March; the logs show it as the leave code with the day
        ' count in brackets.
        Add("EmployeeLeaves", "EmployeeId, LeaveTypeId, FromDate, ToDate, TotalLeave, Status", emp.Item1, leaveType, CDate("2031-03-06"), CDate("2031-03-06"), 1, "Approved")
        Add("EmployeeOnDutyRecords", "EmployeeId, FromDate, ToDate, InTime, OutTime, Status", emp.Item1, CDate("2031-03-07"), CDate("2031-03-07"), At("2000-01-01 09:00"), At("2000-01-01 18:00"), "Approved")
        Dim w = Web.Admin()
        w.Get("CalculateAttendance.aspx")
        ' Posts back on the company dropdown before the department and dates are posted.
        w.Post(P & "drpCompany", comp.ToString(), "__EVENTTARGET", P & "drpCompany")
        w.Post(P & "lstDepartments", dept.ToString(), P & "txtFromDate", "2031-03-02", P & "txtToDate", "2031-03-07", P & "btnOK", "Calculate")
        Assert.Contains("Completed attendance calculation for 1 employee records", w.Html)
        w.Get("AttendanceLogs.aspx")
        w.Post(P & "drpCompny", comp.ToString(), "__EVENTTARGET", P & "drpCompny")
        w.Post(P & "drpMonth", "3", P & "drpYear", "2031", P & "btnGo", "Go")
        ' Rows run by date from Sunday 2 March, a weekly off under the all-Sundays rule, to
        ' rows(5) for 7 March.
        Dim rows = Grid(w.Html)
        Assert.All(rows, Sub(r) Assert.Equal(emp.Item2, r(1)))
        ' Date, in, out, late, early, leave details, on duty, work (h:m), status.
        Assert.Equal({"2031-03-02", "", "", "No", "No", "", "No", "0", "Weekly Off"}, Pick(rows(0)))
        Assert.Equal({"2031-03-03", "09:20", "17:30", "Yes", "Yes", "", "No", "8:10", "Present"}, Pick(rows(1)))
        Assert.Equal({"2031-03-04", "", "", "No", "No", "", "No", "0", "Absent"}, Pick(rows(2)))
        Assert.Equal("Holiday", rows(3)(14))
        Assert.Equal({"C" & Tag & "(1)", "Leave"}, {rows(4)(9), rows(4)(14)})
        ' The on-duty day takes the record's 09:00 and 18:00 as in and out, giving 9:00 worked and
        ' no lateness.
        Assert.Equal({"09:00", "18:00", "No", "Yes", "9:00", "On Duty"}, {rows(5)(4), rows(5)(5), rows(5)(6), rows(5)(10), rows(5)(11), rows(5)(14)})
        ' Freezes January 2030 (FreezeDay 31); the range 20 December 2029 to 10 January 2030 runs
        ' into it, and the page refuses the calculation, naming 10 January.
        Add("FreezeMonths", "FreezeDay, FreezeMonth, FreezeYear", 31, 1, 2030)
        w.Get("CalculateAttendance.aspx")
        w.Post(P & "txtFromDate", "2029-12-20", P & "txtToDate", "2030-01-10", P & "btnOK", "Calculate")
        Assert.Contains("Can't calculate as attendance is freezed for the day 10/Jan/2030", w.Html)
    End Sub

    Private Shared Function Pick(ByVal r As String()) As String()
        ' Maps the listed columns to grid cells 0, 4, 5, 6, 7, 9, 10, 11 and 14, in that order.
        Return {r(0), r(4), r(5), r(6), r(7), r(9), r(10), r(11), r(14)}
    End Function

    <Fact>
    Public Sub LogsAndTheEmployeesTabFilterByStatusAndTheLogsPage()
        Dim dept As Integer, comp = Company(dept), shiftCode = Shift("09:00-18:00")
        ' 1 April 2031 is a Tuesday: day 1 is 30 minutes late, day 2 an hour early, day 3 full;
        ' days 5 and 6, a Saturday and Sunday, are absent because this rule has no weekly offs.
        Dim emp = Employee(comp, dept, shiftCode, Rule(0, 0), "2031-04-01 09:30", "2031-04-01 18:00", "2031-04-02 09:00", "2031-04-02 17:00", "2031-04-03 09:00", "2031-04-03 18:00")
        Dim leaveType = Add("LeaveTypes", "LeaveType, LeaveTypeCode", "Sick " & Tag, "S" & Tag)
        Add("EmployeeLeaves", "EmployeeId, LeaveTypeId, FromDate, ToDate, TotalLeave, Status", emp.Item1, leaveType, CDate("2031-04-04"), CDate("2031-04-04"), 1, "Approved")
        Add("EmployeeOnDutyRecords", "EmployeeId, FromDate, ToDate, InTime, OutTime, Status", emp.Item1, CDate("2031-04-07"), CDate("2031-04-07"), At("2000-01-01 09:00"), At("2000-01-01 18:00"), "Approved")
        ' Calculated straight through the library, not through CalculateAttendance.aspx.
        Calculate(comp, emp.Item2, "2031-04-01", "2031-04-07")
        Dim w = Web.Admin()
        w.Get("AttendanceLogs.aspx")
        w.Post(P & "drpCompny", comp.ToString(), "__EVENTTARGET", P & "drpCompny")
        ' Posts the month and a status filter and returns the day part of each row's date,
        ' characters 8 on of "yyyy-MM-dd", joined by commas, e.g. "01,02".
        Dim days = Function(status As String) String.Join(",", Grid(w.Post(P & "drpMonth", "4", P & "drpYear", "2031", P & "drpAttStatus", status, P & "btnGo", "Go")).Select(Function(r) r(0).Substring(8)))
        ' Late, early and on-duty days also count as Present; the leave day and the absent weekend
        ' do not.
        Assert.Equal("01,02,03,07", days("Present"))
        Assert.Equal("05,06", days("Absent"))
        Assert.Equal("01", days("Late Coming"))
        Assert.Equal("02", days("Early Going"))
        Assert.Equal("04", days("On Leave"))
        Assert.Equal("07", days("On Onduty"))
        ' Sets the filter back to All, seven days, before the page size changes; its result is not
        ' needed.
        days("All")
        w.Post(P & "txtPageSize", "3", P & "btnPageSize", "Set")
        Assert.Contains("Displaying 1 to 3 of 7 records", w.Html)
        ' The second page of three rows holds rows 4 to 6 and starts with the leave day, 4 April.
        w.Post(P & "btnNext", "&gt;")
        Assert.Contains("Displaying 4 to 6 of 7 records", w.Html)
        Assert.Equal("04", Grid(w.Html)(0)(0).Substring(8))
        w.Get("AddEdit/employee/EmployeeAttendanceLogs.aspx?EmployeeId=" & emp.Item1 & "&EmpODYear=2031&EmpODMonth=4")
        Assert.Equal("04", String.Join(",", Grid(w.Post(P & "drpAttStatus", "On Leave", P & "btnGo", "Go")).Select(Function(r) r(0).Substring(8))))
    End Sub

    ' The calculation's rules, against the database.

    Private Shared Function Vals(ByVal r As DataRow, ByVal cols As String) As String
        ' Joins the named columns with "|", dates as "MM-dd HH:mm" and the rest by
        ' Convert.ToString, which gives "" for DBNull; e.g. "11|16|0".
        Return String.Join("|", cols.Split(","c).Select(Function(c) If(TypeOf r(c) Is DateTime, CDate(r(c)).ToString("MM-dd HH:mm"), Convert.ToString(r(c)))))
    End Function

    <Fact>
    Public Sub LateAndEarlyCountOnlyBeyondTheirGraceAndOverstayAfterTheShiftEnds()
        Dim dept As Integer, comp = Company(dept)
        ' Grace is 10 minutes late and 15 early: on 2 June arrival is exactly 10 late and leaving
        ' exactly 15 early, so neither counts; on 3 June each is one minute past, and the whole 11
        ' and 16 minutes count, not just the excess.
        Dim emp = Employee(comp, dept, Shift("09:00-18:00"), Rule(10, 15), "2031-06-02 09:10", "2031-06-02 17:45", "2031-06-03 09:11", "2031-06-03 17:44", "2031-06-04 08:50", "2031-06-04 19:30")
        Dim days = Calculate(comp, emp.Item2, "2031-06-02", "2031-06-04")
        Assert.Equal("0|0|0", Vals(days(2), "LateComing,EarlyGoing,OverStay"))
        Assert.Equal("11|16|0", Vals(days(3), "LateComing,EarlyGoing,OverStay"))
        ' On 4 June arriving at 08:50 counts as neither lateness nor overstay; overstay is 18:00
        ' to 19:30, 90 minutes, and work the full 08:50 to 19:30, 640 minutes.
        Assert.Equal("0|0|90|640", Vals(days(4), "LateComing,EarlyGoing,OverStay,WorkDuration"))
    End Sub

    <Fact>
    Public Sub ANightShiftScheduledForTheDayKeepsItsPunchesAfterMidnight()
        Dim dept As Integer, comp = Company(dept), night = Shift("22:00-06:00", 1)
        Dim emp = Employee(comp, dept, Shift("09:00-18:00"), Rule(0, 0), "2031-06-02 22:05", "2031-06-03 05:30")
        ' Schedules the night shift for 2 June only; each entry is the ShiftId, an apostrophe and
        ' the date, and the employee's own shift stays the day shift.
        Call New EmployeeManagement().UpdateEmployeeShiftByEmployeeId(emp.Item1.ToString(),
            New ArrayList From {DatabaseOp.Scalar("SELECT ShiftId FROM Shifts WHERE ShiftCode = ?", night) & "'2031-06-02"}, 1)
        Dim days = Calculate(comp, emp.Item2, "2031-06-02", "2031-06-03")
        ' Day 2 takes the 3 June 05:30 punch as its out: 22:05 is 5 late, 05:30 is 30 before
        ' 06:00, and 22:05 to 05:30 is 445 minutes; 3 June, back on the day shift, has no punches
        ' left and is Absent.
        Assert.Equal(night & "|06-02 22:05|06-03 05:30|5|30|445", Vals(days(2), "ShiftCode,InTime,OutTime,LateComing,EarlyGoing,WorkDuration"))
        Assert.Equal("Absent", days(3)("Status"))
    End Sub

    <Fact>
    Public Sub BreakTimeIsTheShiftsBreakDeductedWhenTheRuleSaysAndTheGapsBetweenPunchPairsUnderFlexPunch()
        Dim dept As Integer, comp = Company(dept), lunch = Shift("09:00-18:00", break:="13:00-14:00")
        Dim punches = {"2031-06-02 09:00", "2031-06-02 12:30", "2031-06-02 13:15", "2031-06-02 18:00"}
        ' Makes a new employee for each rule, since Employee sets the rule when it makes one;
        ' gives 2 June's work and break minutes.
        Dim day = Function(rule As Integer) Vals(Calculate(comp, Employee(comp, dept, lunch, rule, punches).Item2, "2031-06-02", "2031-06-02")(2), "WorkDuration,BreakHrs")
        ' First and Last Punch: 09:00 to 18:00 is 540 worked and BreakHrs is the shift's 60-minute
        ' break; with deduct 1 that break comes off, 540 - 60 = 480.
        Assert.Equal("540|60", day(Rule(0, 0)))
        Assert.Equal("480|60", day(Rule(0, 0, deduct:=1)))
        ' Flex Punch pairs the punches: 09:00-12:30 is 210 and 13:15-18:00 is 285, 495 worked, and
        ' the 45-minute gap 12:30-13:15 becomes the break instead of the shift's hour.
        Assert.Equal("495|45", day(Rule(3600, 3600, "Flex Punch")))
    End Sub

    <Fact>
    Public Sub WorkBelowTheRulesDurationsIsHalfOrWhollyAbsentAndWeeklyDaysFollowTheirWeeks()
        Dim dept As Integer, comp = Company(dept)
        ' Sunday is off only in weeks 1 and 3 and every Saturday is a half day; 1 June 2031 is the
        ' first Sunday and 8 June the second.
        Dim rl = Rule(0, 0, absentBelow:=240, halfBelow:=480, weeklyOff:="Sunday;True;False;True;False;False;", halfDay:="Saturday;True;True;True;True;True;")
        Dim emp = Employee(comp, dept, Shift("09:00-18:00"), rl, "2031-06-02 09:00", "2031-06-02 14:00", "2031-06-03 09:00", "2031-06-03 12:00",
            "2031-06-07 09:00", "2031-06-07 13:00", "2031-06-08 09:00", "2031-06-08 18:00")
        Dim days = Calculate(comp, emp.Item2, "2031-06-01", "2031-06-08")
        Const Cols As String = "Present,Absent,WeeklyOff,EarlyGoing,Status"
        Assert.Equal("0.00|0.00|1.00|0|Weekly Off", Vals(days(1), Cols))
        ' Monday 2 June: 09:00-14:00 is 300 minutes, between 240 and 480, so half present and half
        ' absent, and leaving at 14:00 is 240 minutes before 18:00.
        Assert.Equal("0.50|0.50|0.00|240|Present/Absent", Vals(days(2), Cols))
        ' Tuesday 3 June: 180 minutes is under 240, so wholly absent, and leaving at 12:00 is 360
        ' minutes early.
        Assert.Equal("0.00|1.00|0.00|360|Absent", Vals(days(3), Cols))
        ' Saturday 7 June: the weekly half day plus four hours worked, 0.50 each, with no early
        ' going counted.
        Assert.Equal("0.50|0.00|0.50|0|Weekly Half Day/Present", Vals(days(7), Cols))
        ' Sunday 8 June falls in week 2, whose flag is False, so its 9 hours make a full Present.
        Assert.Equal("1.00|0.00|0.00|0|Present", Vals(days(8), Cols))
    End Sub

End Class
