''' <summary>Attendance: the daily calculation from shifts, attendance rules, holidays, punches, leave and on-duty records, and the logs it writes.</summary>
Public Class AttendanceManagement

    ' The log columns the pages select and filter on, over the table named Attendance as their filters name it.
    Private Const LogView As String = "SELECT DATE_FORMAT(a.AttendanceDate, '%Y-%m-%d') AS AttendanceDate, a.EmployeeId, e.EmployeeId AS EmployeeCode, e.EmployeeName, " &
        "e.CompanyId, e.DepartmentId, a.ShiftCode, IFNULL(DATE_FORMAT(a.InTime, '%H:%i'), '') AS InTime, IFNULL(DATE_FORMAT(a.OutTime, '%H:%i'), '') AS OutTime, " &
        "a.LateComing, a.EarlyGoing, a.LeaveDuration, a.LeaveDetails, a.OnDuty, a.WorkDuration, a.OverStay, a.BreakHrs, a.Status, a.Present, a.Absent " &
        "FROM Attendance a JOIN Employees e ON e.Id = a.EmployeeId"

    ''' <summary>The rows of sql as a table named name.</summary>
    Private Shared Function Table(ByVal name As String, ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Dim ds As DataSet = Nothing
        DatabaseOp.Fill(ds, sql, args)
        Dim t = ds.Tables(0)
        ds.Tables.Remove(t)
        t.TableName = name
        Return t
    End Function

    Private Shared Sub Put(ByRef ds As DataSet, ByVal t As DataTable)
        If ds Is Nothing Then ds = New DataSet
        If ds.Tables.Contains(t.TableName) Then ds.Tables.Remove(t.TableName)
        ds.Tables.Add(t)
    End Sub

    ''' <summary>Fills ds with "Employees" (the company's employees in DepartmentFilter, a list such as "(3,7,0)" or "" for all, matching the code and
    ''' name, exactly when 1) and the masters the calculation reads: "Shifts", "AttendanceRules", "MasterSettings" (the defaults) and the range's "Holidays".</summary>
    Public Sub LoadAttendanceDataSet(ByVal CompanyId As Integer, ByVal DepartmentFilter As String, ByVal EmployeeId As String, ByVal EmployeeIdExact As Integer,
            ByVal EmployeeName As String, ByVal EmployeeNameExact As Integer, ByRef ds As DataSet, ByVal FromDate As Date, ByVal ToDate As Date)
        ds = New DataSet
        Dim sql = "SELECT e.Id, e.EmployeeId, e.EmployeeName, IFNULL(d.Grade, '') AS Grade, IFNULL(d.DepartmentName, '') AS DepartmentName, " &
            "IFNULL(g.Designation, '') AS Designation, IFNULL(g.Grade, '') AS DesignationGrade, IFNULL(t.EmploymentType, '') AS EmploymentType, e.DOJ, e.DOR, " &
            "e.ShiftId, e.AttendanceRuleId, e.HolidayGroupId, e.OptionalHolidayGroupId1, e.OptionalHolidayGroupId2 FROM Employees e " &
            "LEFT JOIN Departments d ON d.DepartmentId = e.DepartmentId LEFT JOIN Designations g ON g.DesignationId = e.DesignationId " &
            "LEFT JOIN EmploymentTypes t ON t.EmploymentTypeId = e.EmploymentTypeId WHERE e.CompanyId = ?"
        Dim args As New List(Of Object) From {CompanyId}
        If DepartmentFilter <> "" Then sql &= " AND e.DepartmentId IN " & DepartmentFilter
        If EmployeeId <> "" Then sql &= If(EmployeeIdExact = 1, " AND e.EmployeeId = ?", " AND e.EmployeeId LIKE ?") : args.Add(If(EmployeeIdExact = 1, EmployeeId, "%" & EmployeeId & "%"))
        If EmployeeName <> "" Then sql &= If(EmployeeNameExact = 1, " AND e.EmployeeName = ?", " AND e.EmployeeName LIKE ?") : args.Add(If(EmployeeNameExact = 1, EmployeeName, "%" & EmployeeName & "%"))
        ds.Tables.Add(Table("Employees", sql & " ORDER BY e.EmployeeId", args.ToArray()))
        ds.Tables.Add(Table("Shifts", "SELECT * FROM Shifts"))
        ds.Tables.Add(Table("AttendanceRules", "SELECT * FROM AttendanceRules"))
        Dim settings As DataSet = Nothing
        Dim objMasters As New Masters
        objMasters.GetMasterSettings(settings)
        Dim s = settings.Tables(0)
        settings.Tables.Remove(s)
        s.TableName = "MasterSettings"
        ds.Tables.Add(s)
        ds.Tables.Add(Table("Holidays", "SELECT h.HolidayDate, h.HolidayGroupId, g.HolidayGroupName FROM Holidays h JOIN HolidayGroups g ON g.HolidayGroupId = h.HolidayGroupId " &
            "WHERE h.HolidayDate BETWEEN ? AND ?", FromDate.Date, ToDate.Date))
    End Sub

    ''' <summary>True when the rule text ("Day;week1;...;week5;", as the rule pages write it) names d's weekday and d's week of the month is ticked.</summary>
    Private Shared Function OnWeekDay(ByVal rule As Object, ByVal d As Date) As Boolean
        Dim p = Convert.ToString(rule).Split(";"c)
        Return p.Length >= 6 AndAlso String.Equals(p(0), d.DayOfWeek.ToString(), StringComparison.OrdinalIgnoreCase) AndAlso p((d.Day - 1) \ 7 + 1) = "True"
    End Function

    Private Shared Function TimeOf(ByVal v As Object) As TimeSpan
        Return CDate(v.ToString()).TimeOfDay
    End Function

    Private Shared Function Minutes(ByVal span As TimeSpan) As Integer
        Return CInt(Math.Floor(span.TotalMinutes))
    End Function

    ''' <summary>Works out and saves the employee's (Id) attendance for each day FromDate..ToDate from ds (as LoadAttendanceDataSet fills it), the
    ''' day's shift (scheduled, else the employee's, else the default), the employee's rule (else the default), holidays, weekly offs,
    ''' punches, approved leave and approved on-duty records. Every caller passes True for the two flags.</summary>
    Public Sub CalculateEmployeeAttendance(ByVal Id As Integer, ByVal ds As DataSet, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Flag1 As Boolean, ByVal Flag2 As Boolean)
        FromDate = FromDate.Date : ToDate = ToDate.Date
        Dim emp = ds.Tables("Employees").Select("Id = " & Id)(0), defaults = ds.Tables("MasterSettings").Rows(0)
        Dim found = ds.Tables("AttendanceRules").Select("AttendanceRuleId = " & CInt(emp("AttendanceRuleId")))
        Dim rule = If(found.Length > 0, found(0), defaults)
        Dim formula = Convert.ToString(rule("AttendanceFormula")), deduct = CInt(rule("DeductBreakHrs")) <> 0
        Dim lateGrace = CInt(rule("LateComingGraceTime")), earlyGrace = CInt(rule("EarlyGoingGraceTime"))
        Dim absentBelow = CInt(rule("FullDayDuration")), halfBelow = CInt(rule("HalfDayDuration"))
        Dim groups = String.Join(",", {emp("HolidayGroupId"), emp("OptionalHolidayGroupId1"), emp("OptionalHolidayGroupId2"), -1}.Select(Function(g) CInt(g)))
        Dim schedule = Table("s", "SELECT AttendanceDate, ShiftId FROM EmployeeShifts WHERE EmployeeId = ? AND AttendanceDate BETWEEN ? AND ?", Id, FromDate, ToDate)
        Dim punches = Table("p", "SELECT d.LogDate, IFNULL(v.DeviceName, d.DeviceId) AS Device FROM DeviceLogs d LEFT JOIN Devices v ON v.DeviceId = d.DeviceId " &
            "WHERE d.UserId = ? AND d.LogDate BETWEEN ? AND ? ORDER BY d.LogDate",
            emp("EmployeeId"), FromDate.AddDays(-1), ToDate.AddDays(2))
        Dim leaves = Table("l", "SELECT l.FromDate, l.ToDate, l.TotalLeave / (DATEDIFF(l.ToDate, l.FromDate) + 1) AS DayValue, t.LeaveTypeCode FROM EmployeeLeaves l " &
            "JOIN LeaveTypes t ON t.LeaveTypeId = l.LeaveTypeId WHERE l.EmployeeId = ? AND l.Status = 'Approved' AND l.FromDate <= ? AND l.ToDate >= ?", Id, ToDate, FromDate)
        Dim duties = Table("o", "SELECT FromDate, ToDate, InTime, OutTime FROM EmployeeOnDutyRecords WHERE EmployeeId = ? AND Status = 'Approved' AND FromDate <= ? AND ToDate >= ?",
            Id, ToDate, FromDate)
        Dim att = Table("Attendance", "SELECT * FROM Attendance WHERE 1 = 0")
        Dim d = FromDate
        While d <= ToDate
            Dim r = att.NewRow()
            For Each c As DataColumn In att.Columns
                If c.DataType IsNot GetType(String) AndAlso c.DataType IsNot GetType(DateTime) Then r(c) = 0
            Next
            Dim key = "#" & d.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#"
            Dim scheduled = schedule.Select("AttendanceDate = " & key)
            Dim shiftId = If(scheduled.Length > 0, CInt(scheduled(0)("ShiftId")), CInt(emp("ShiftId")))
            Dim shifts = ds.Tables("Shifts").Select("ShiftId = " & shiftId)
            Dim shift = If(shifts.Length > 0, shifts(0), defaults)
            Dim night = CInt(shift("IsNightShift")) <> 0, flex = CInt(shift("IsFlexShift")) <> 0
            Dim begin = d + TimeOf(shift("BeginTime")), [end] = d + TimeOf(shift("EndTime"))
            If [end] <= begin Then [end] = [end].AddDays(1)
            ' A night shift's day is the 24 hours centred on the shift, so its punches after midnight belong to it; any other day is the calendar day.
            Dim start = If(night, begin.AddMinutes(-(1440 - Minutes([end] - begin)) / 2), d)
            Dim times As New List(Of DateTime), devices As New List(Of String)
            ' A punch counts for one day only: a night shift's morning punches are not the next day's.
            For Each p In punches.Rows.Cast(Of DataRow)().Where(Function(x) CDate(x("LogDate")) >= start AndAlso CDate(x("LogDate")) < start.AddDays(1)).ToList()
                times.Add(CDate(p("LogDate"))) : devices.Add(p("Device").ToString()) : punches.Rows.Remove(p)
            Next
            ' An on-duty day counts as punched in and out at the record's times.
            Dim onDuty = duties.Select("FromDate <= " & key & " AND ToDate >= " & key)
            For Each o In onDuty
                times.Add(d + TimeOf(o("InTime"))) : times.Add(d + TimeOf(o("OutTime"))) : devices.Add("On Duty") : devices.Add("On Duty")
            Next
            Dim order = Enumerable.Range(0, times.Count).OrderBy(Function(i) times(i)).ToList()
            times = order.Select(Function(i) times(i)).ToList() : devices = order.Select(Function(i) devices(i)).ToList()
            Dim work = 0, breaks = 0
            If times.Count > 0 Then
                r("InTime") = times(0) : r("InDevice") = devices(0)
                r("PunchRecords") = String.Join(";", times.Select(Function(t) t.ToString("HH:mm")))
            End If
            If times.Count > 1 Then
                r("OutTime") = times.Last() : r("OutDevice") = devices.Last()
                If formula = "Flex Punch" Then
                    ' Punches pair up as in and out: the pairs are work, the gaps between them breaks.
                    For i = 1 To times.Count - 1
                        If i Mod 2 = 1 Then work += Minutes(times(i) - times(i - 1)) Else breaks += Minutes(times(i) - times(i - 1))
                    Next
                Else
                    work = Minutes(times.Last() - times(0))
                    For Each b In {"Break1", "Break2"}
                        If CInt(shift("Is" & b)) = 0 Then Continue For
                        Dim bBegin = d + TimeOf(shift(b & "BeginTime")), bEnd = d + TimeOf(shift(b & "EndTime"))
                        If bBegin < begin Then bBegin = bBegin.AddDays(1)
                        If bEnd < bBegin Then bEnd = bEnd.AddDays(1)
                        breaks += Math.Max(0, Minutes(If(times.Last() < bEnd, times.Last(), bEnd) - If(times(0) > bBegin, times(0), bBegin)))
                    Next
                    If deduct Then work -= breaks
                End If
            End If
            r("WorkDuration") = work : r("BreakHrs") = breaks
            Dim present = If(times.Count = 0, 0D, If(work >= halfBelow, 1D, If(work >= absentBelow, 0.5D, 0D)))
            Dim status As New List(Of String), abbr As New List(Of String)
            Dim mark = Sub(s As String, a As String)
                           status.Add(s) : abbr.Add(a)
                       End Sub
            r("ShiftId") = shiftId : r("ShiftCode") = shift("ShiftCode") : r("EmployeeId") = Id : r("AttendanceDate") = d : r("LeaveDetails") = ""
            If ds.Tables("Holidays").Select("HolidayDate = " & key & " AND (HolidayGroupName = 'General Holidays' OR HolidayGroupId IN (" & groups & "))").Length > 0 Then
                r("Holiday") = 1 : mark("Holiday", "H")
            ElseIf OnWeekDay(rule("WeeklyOff1"), d) OrElse OnWeekDay(rule("WeeklyOff2"), d) Then
                r("WeeklyOff") = 1
                If times.Count > 0 Then r("WeeklyOffPresent") = 1 : r("Present") = present : mark("Weekly Off Present", "WOP") Else mark("Weekly Off", "WO")
            Else
                ' A working day: its share not on leave (nor the weekly half day's off half) is present or absent by the work done.
                Dim halfDay = OnWeekDay(rule("WeeklyHalfDay"), d), leave = 0D
                For Each l In leaves.Select("FromDate <= " & key & " AND ToDate >= " & key)
                    leave += CDec(l("DayValue")) : r("LeaveDetails") &= l("LeaveTypeCode") & "(" & CDec(l("DayValue")).ToString("0.##") & ");"
                Next
                Dim share = Math.Max(0D, 1D - Math.Min(1D, leave) - If(halfDay, 0.5D, 0D))
                r("LeaveDuration") = Math.Min(1D, leave) : r("WeeklyOff") = If(halfDay, 0.5D, 0D) : r("OnDuty") = If(onDuty.Length > 0, 1, 0)
                r("Present") = Math.Min(share, present) : r("Absent") = share - r("Present")
                If times.Count > 0 AndAlso Not flex Then
                    If Minutes(times(0) - begin) > lateGrace Then r("LateComing") = Minutes(times(0) - begin)
                    If times.Count > 1 AndAlso Minutes([end] - times.Last()) > earlyGrace AndAlso Not halfDay Then r("EarlyGoing") = Minutes([end] - times.Last())
                    If times.Count > 1 Then r("OverStay") = Math.Max(0, Minutes(times.Last() - [end]))
                End If
                If halfDay Then mark("Weekly Half Day", "WHD")
                If leave > 0 Then mark("Leave", "L")
                If onDuty.Length > 0 Then mark("On Duty", "OD") Else If r("Present") > 0 Then mark("Present", "P")
                If r("Absent") > 0 Then mark("Absent", "A")
            End If
            r("Status") = String.Join("/", status) : r("ShortStatus") = String.Join("/", abbr)
            att.Rows.Add(r)
            d = d.AddDays(1)
        End While
        DatabaseOp.Execute("DELETE FROM Attendance WHERE EmployeeId = ? AND AttendanceDate BETWEEN ? AND ?", Id, FromDate, ToDate)
        Dim cols = att.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToList()
        Dim tuple = "(" & String.Join(", ", cols.Select(Function(c) "?")) & ")"
        DatabaseOp.Execute("INSERT INTO Attendance (" & String.Join(", ", cols) & ") VALUES " & String.Join(", ", att.Rows.Cast(Of DataRow)().Select(Function(x) tuple)),
            att.Rows.Cast(Of DataRow)().SelectMany(Function(x) x.ItemArray).ToArray())
    End Sub

    ''' <summary>One page of the calculated days that pass Filter (the pages' SQL over Attendance, with #date# literals) and the company,
    ''' department (0 = any), code (a code starting 'E' is exact) and name filters, with the columns Columns names.</summary>
    Public Sub GetAttendanceLogs(ByRef ds As DataSet, ByVal Filter As String, ByVal CompanyId As Integer, ByVal DepartmentId As Integer, ByVal EmployeeId As String,
            ByVal EmployeeName As String, ByVal PageSize As Integer, ByVal PageNumber As Integer, ByRef TotalRecords As Integer, ByVal SystemUserId As Object, ByVal Columns As String)
        Dim where = " FROM (" & LogView & ") Attendance WHERE " & DatabaseOp.Filter(Filter), args As New List(Of Object)
        If CompanyId <> 0 Then where &= " AND CompanyId = ?" : args.Add(CompanyId)
        If DepartmentId <> 0 Then where &= " AND DepartmentId = ?" : args.Add(DepartmentId)
        If EmployeeId.StartsWith("'E'") Then
            where &= " AND EmployeeCode = ?" : args.Add(EmployeeId.Substring(3))
        ElseIf EmployeeId <> "" Then
            where &= " AND EmployeeCode LIKE ?" : args.Add("%" & EmployeeId & "%")
        End If
        If EmployeeName <> "" Then where &= " AND EmployeeName LIKE ?" : args.Add("%" & EmployeeName & "%")
        TotalRecords = CInt(DatabaseOp.Scalar("SELECT COUNT(*)" & where, args.ToArray()))
        ds = Nothing
        DatabaseOp.Fill(ds, "SELECT " & Columns & where & " ORDER BY AttendanceDate, EmployeeCode LIMIT " & PageSize & " OFFSET " & (Math.Max(PageNumber, 1) - 1) * PageSize, args.ToArray())
    End Sub

    ''' <summary>Puts the employee's calculated days FromDate..ToDate in ds as "Attendance" (times never NULL: a day without punches reads midnight).</summary>
    Public Sub LoadEmployeeAttendanceLogs(ByVal Id As Integer, ByVal EmployeeCode As String, ByRef ds As DataSet, ByVal FromDate As Date, ByVal ToDate As Date)
        Put(ds, Table("Attendance", "SELECT EmployeeId, AttendanceDate, Status, ShortStatus, LateComing, EarlyGoing, WorkDuration, BreakHrs, OverStay, ShiftCode, " &
            "IFNULL(InTime, AttendanceDate) AS InTime, IFNULL(OutTime, AttendanceDate) AS OutTime, InDevice, OutDevice, PunchRecords, Present, Absent, WeeklyOff, " &
            "WeeklyOffPresent, Holiday, LeaveDuration FROM Attendance WHERE EmployeeId = ? AND AttendanceDate BETWEEN ? AND ? ORDER BY AttendanceDate", Id, FromDate.Date, ToDate.Date))
    End Sub

    ''' <summary>Puts the employee's totals FromDate..ToDate in ds: "Attendance" (one row of sums; late and early count days) and "EmployeeLeaves" (approved leave by type).</summary>
    Public Sub LoadEmployeeDataSet(ByVal Id As Integer, ByVal EmployeeCode As String, ByRef ds As DataSet, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Flag As Boolean)
        Put(ds, Table("Attendance", "SELECT IFNULL(SUM(Present), 0) AS SumOfPresent, IFNULL(SUM(Absent), 0) AS SumOfAbsent, IFNULL(SUM(LateComing > 0), 0) AS SumOfLateComing, " &
            "IFNULL(SUM(EarlyGoing > 0), 0) AS SumOfEarlyGoing, IFNULL(SUM(WeeklyOff), 0) AS SumOfWeeklyOff, IFNULL(SUM(WeeklyOffPresent), 0) AS SumOfWeeklyOffPresent, " &
            "IFNULL(SUM(Holiday), 0) AS SumOfHoliday FROM Attendance WHERE EmployeeId = ? AND AttendanceDate BETWEEN ? AND ?", Id, FromDate.Date, ToDate.Date))
        Put(ds, Table("EmployeeLeaves", "SELECT t.LeaveType, SUM(l.TotalLeave) AS TotalLeave FROM EmployeeLeaves l JOIN LeaveTypes t ON t.LeaveTypeId = l.LeaveTypeId " &
            "WHERE l.EmployeeId = ? AND l.Status = 'Approved' AND l.FromDate BETWEEN ? AND ? GROUP BY t.LeaveType", Id, FromDate.Date, ToDate.Date))
    End Sub

End Class
