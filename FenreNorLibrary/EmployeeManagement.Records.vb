''' <summary>An employee's records: punches (DeviceLogs), leave records and yearly leave balances, on-duty records.</summary>
Partial Public Class EmployeeManagement

    ''' <summary>
    ''' Punches link to employees by code: DeviceLogs.UserId is matched to Employees.EmployeeId, not
    ''' to the internal Id. The LEFT JOINs keep punches whose code or device has no row. For such
    ''' punches EmployeeName is '' and CompanyId and DepartmentId are NULL, so they pass
    ''' FillRecords' company and department filters only when those filters are 0. UserId is exposed
    ''' again as EmployeeId so the shared code filter applies to it.
    ''' </summary>
    Private Const PunchView As String = "SELECT d.DeviceLogId, d.DeviceId, d.UserId, d.LogDate, d.FunctionCode, d.DownloadDate, d.IsManual, d.AuthenticationMode, " &
        "d.UserId AS EmployeeId, IFNULL(e.EmployeeName, '') AS EmployeeName, e.CompanyId, e.DepartmentId, v.DeviceName FROM DeviceLogs d LEFT JOIN Employees e ON e.EmployeeId = d.UserId " &
        "LEFT JOIN Devices v ON v.DeviceId = d.DeviceId"
    ''' <summary>
    ''' Inner joins on the internal Id e.Id, so a leave record whose employee or leave type row is
    ''' missing is never listed. The employee's code is exposed as EmployeeId, and the columns
    ''' CompanyId, DepartmentId, EmployeeName and Status carry the names FillRecords filters on.
    ''' </summary>
    Private Const LeaveView As String = "SELECT l.EmployeeLeaveId, l.LeaveTypeId, l.FromDate, l.ToDate, l.LeaveValue, l.TotalLeave, l.Reason, l.Status, l.ApprovedBy, " &
        "l.ApprovedDate, l.Remark, e.Id, e.EmployeeId, e.EmployeeName, e.CompanyId, e.DepartmentId, t.LeaveType, t.LeaveTypeCode FROM EmployeeLeaves l " &
        "JOIN Employees e ON e.Id = l.EmployeeId JOIN LeaveTypes t ON t.LeaveTypeId = l.LeaveTypeId"
    ''' <summary>
    ''' As LeaveView but with no leave type. The column names must stay those FillRecords filters
    ''' and sorts by.
    ''' </summary>
    Private Const OnDutyView As String = "SELECT o.EmployeeOnDutyRecordId, o.FromDate, o.ToDate, o.InTime, o.OutTime, o.Duration, o.Reason, o.Status, o.ApprovedBy, " &
        "o.ApprovedDate, o.Remark, e.Id, e.EmployeeId, e.EmployeeName, e.CompanyId, e.DepartmentId FROM EmployeeOnDutyRecords o JOIN Employees e ON e.Id = o.EmployeeId"

    ''' <summary>One page (Columns of view) of the rows that meet cond (its ? markers taking args) and Status ("All" or "" = any), whose employee passes the filters (0 or "" = any; a code after 'E' is exact).</summary>
    Private Shared Sub FillRecords(ByRef ds As DataSet, ByVal view As String, ByVal cond As String, ByVal args As Object(), ByVal Status As String, ByVal CompanyId As Integer,
            ByVal DepartmentId As Integer, ByVal EmployeeId As String, ByVal EmployeeName As String, ByVal PageSize As Integer, ByVal PageNumber As Integer,
            ByRef TotalRecords As Integer, ByVal Columns As String, ByVal Order As String)
        ' A code such as "'E'A12" (quote, E, quote, code) drops its three-character prefix and
        ' becomes a LIKE pattern with no wildcards, so it matches A12 alone. "12" becomes "%12%"
        ' and matches any code containing 12. "" becomes "%%" and matches any non-null code. A
        ' Nothing EmployeeId throws on StartsWith.
        Dim code = If(EmployeeId.StartsWith("'E'"), EmployeeId.Substring(3), "%" & EmployeeId & "%")
        ' "All" and "" both mean no status filter. Only then is the extra condition and its
        ' argument left out.
        Dim byStatus = Status <> "All" AndAlso Status <> ""
        ' The order must match the ? markers of from below. It is cond's own markers first, then
        ' CompanyId twice, DepartmentId twice, the code pattern, the name pattern, and Status last
        ' when filtering. With CompanyId 0 the first test reads "0 = 0", so any company passes.
        Dim all = args.Concat({CompanyId, CompanyId, DepartmentId, DepartmentId, code, "%" & EmployeeName & "%"}).Concat(If(byStatus, {Status}, {})).ToArray()
        ' Wrapping view as derived table v lets cond, the filters, Columns and Order name the
        ' view's columns without a table prefix.
        Dim from = " FROM (" & view & ") v WHERE " & cond & " AND (? = 0 OR CompanyId = ?) AND (? = 0 OR DepartmentId = ?) AND EmployeeId LIKE ? AND EmployeeName LIKE ?" &
            If(byStatus, " AND Status = ?", "")
        ' The count uses the same from and arguments as the page query, so TotalRecords is every
        ' matching row, not just this page.
        TotalRecords = CInt(DatabaseOp.Scalar("SELECT COUNT(*)" & from, all))
        ' A PageNumber below 1 counts as page 1. For example, PageSize 20 and PageNumber 3 give
        ' OFFSET 40, which is rows 41 to 60. Columns and Order are pasted into the SQL as given,
        ' so they must be column expressions of the view.
        DatabaseOp.Fill(ds, "SELECT " & Columns & from & " ORDER BY " & Order & " LIMIT " & PageSize & " OFFSET " & (Math.Max(PageNumber, 1) - 1) * PageSize, all)
    End Sub

    ' Punches. LogType: "All", "Manual" or "Device".
    Public Sub GetEmployeePunchLogs(ByRef ds As DataSet, ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal CompanyId As Integer, ByVal DepartmentId As Integer,
            ByVal AreaId As Integer, ByVal EmployeeId As String, ByVal EmployeeName As String, ByVal LogType As String, ByVal PageSize As Integer, ByVal PageNumber As Integer,
            ByRef TotalRecords As Integer, ByVal SystemUserId As Object, ByVal Columns As String)
        ' LogType "All" makes the first test true. "Manual" compares IsManual with 1, and any
        ' other value, such as "Device", compares it with 0. BETWEEN includes both ends at full
        ' DateTime precision, so a ToDate at midnight stops at that instant. Status "All" is
        ' passed because PunchView has no Status column.
        FillRecords(ds, PunchView, "LogDate BETWEEN ? AND ? AND (? = 'All' OR IsManual = ?)", {FromDate, ToDate, LogType, If(LogType = "Manual", 1, 0)}, "All",
            CompanyId, DepartmentId, EmployeeId, EmployeeName, PageSize, PageNumber, TotalRecords, Columns, "LogDate")
    End Sub

    ''' <summary>Result 1 and nothing saved when the employee (UserId, the code) already has a punch at LogDate.</summary>
    Public Sub AddEmployeePunchRecord(ByVal UserId As String, ByVal DeviceId As Integer, ByVal LogDate As DateTime, ByVal FunctionCode As String, ByVal DownloadDate As DateTime,
            ByVal IsManual As Integer, ByRef LogId As Integer, ByRef Result As Integer, ByVal SystemUserId As Object)
        ' 0 stands for a punch not saved yet. The clash check then covers the code's punches at
        ' that exact instant, other than any row with id 0. When Result is 1, LogId keeps the
        ' caller's value.
        Result = PunchTaken(0, UserId, LogDate)
        If Result = 0 Then LogId = DatabaseOp.Insert("INSERT INTO DeviceLogs (DeviceId, UserId, LogDate, FunctionCode, DownloadDate, IsManual) VALUES (?, ?, ?, ?, ?, ?)",
            DeviceId, UserId, LogDate, FunctionCode, DownloadDate, IsManual)
    End Sub

    ''' <summary>
    ''' UserId is used only for the clash check. The UPDATE leaves the row's UserId, DownloadDate
    ''' and IsManual as they are.
    ''' </summary>
    Public Sub EditEmployeePunchRecord(ByVal LogId As Integer, ByVal DeviceId As Integer, ByVal UserId As String, ByVal LogDate As DateTime, ByVal FunctionCode As String,
            ByRef Result As Integer, ByVal SystemUserId As Object)
        ' Passing LogId keeps the punch being edited from clashing with itself when its time is
        ' unchanged.
        Result = PunchTaken(LogId, UserId, LogDate)
        If Result = 0 Then DatabaseOp.Execute("UPDATE DeviceLogs SET DeviceId = ?, LogDate = ?, FunctionCode = ? WHERE DeviceLogId = ?", DeviceId, LogDate, FunctionCode, LogId)
    End Sub

    ''' <summary>
    ''' The match is on the exact LogDate, so punches of the same code a second apart do not clash.
    ''' </summary>
    Private Shared Function PunchTaken(ByVal LogId As Integer, ByVal UserId As String, ByVal LogDate As DateTime) As Integer
        Return If(CInt(DatabaseOp.Scalar("SELECT COUNT(*) FROM DeviceLogs WHERE UserId = ? AND LogDate = ? AND DeviceLogId <> ?", UserId, LogDate, LogId)) > 0, 1, 0)
    End Function

    Public Sub DeleteEmployeePunchRecord(ByVal LogId As Integer, ByRef Result As Integer, ByVal SystemUserId As Object)
        ' Result is 1 when Execute reports 0, as it does for a LogId with no punch.
        Result = If(DatabaseOp.Execute("DELETE FROM DeviceLogs WHERE DeviceLogId = ?", LogId) = 0, 1, 0)
    End Sub

    ' Leave records. Status "All" or a status; LeaveTypeId 0 = any. A record is listed when its dates meet FromDate..ToDate.
    Public Sub GetEmployeeLeaves(ByRef ds As DataSet, ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal CompanyId As Integer, ByVal DepartmentId As Integer,
            ByVal EmployeeId As String, ByVal EmployeeName As String, ByVal Status As String, ByVal LeaveTypeId As Integer, ByVal PageSize As Integer,
            ByVal PageNumber As Integer, ByRef TotalRecords As Integer, ByVal SystemUserId As Object, ByVal Columns As String)
        ' The record and the range must share at least one day. ToDate comes first because the
        ' first marker is compared with the record's FromDate. For a range 10 to 15, a record 14
        ' to 20 passes (14 <= 15 and 20 >= 10), but 16 to 18 does not. The time parts are dropped
        ' by .Date. LeaveTypeId 0 makes the type test true.
        FillRecords(ds, LeaveView, "FromDate <= ? AND ToDate >= ? AND (? = 0 OR LeaveTypeId = ?)", {ToDate.Date, FromDate.Date, LeaveTypeId, LeaveTypeId}, Status,
            CompanyId, DepartmentId, EmployeeId, EmployeeName, PageSize, PageNumber, TotalRecords, Columns, "FromDate, EmployeeId")
    End Sub

    ''' <summary>The leave record; EmployeeId is the employee's internal Id.</summary>
    Public Sub GetEmployeeLeaveDetails(ByRef ds As DataSet, ByVal Id As Integer)
        ' Reads the table itself, so the row's EmployeeId is the internal Id, not the code shown
        ' by the list views.
        DatabaseOp.Fill(ds, "SELECT * FROM EmployeeLeaves WHERE EmployeeLeaveId = ?", Id)
    End Sub

    ''' <summary>Duplicate 1 and nothing saved when the employee has another leave record on any of the days.</summary>
    Public Sub AddEmployeeLeaveRecord(ByVal EmployeeId As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Days As Integer, ByVal LeaveTypeId As Integer,
            ByVal LeaveValue As String, ByVal Reason As String, ByVal Status As String, ByVal ApprovedBy As String, ByVal ApprovedDate As String, ByVal Remark As String,
            ByVal Value As Double, ByRef Id As Integer, ByRef Duplicate As Integer, ByVal SystemUserId As Object)
        ' Id 0 makes SaveRecord insert, and its overlap check then excludes none of the employee's
        ' records. On success Id becomes the new record's.
        Id = 0
        ' TotalLeave is stored as Days * Value. For example, 3 days at 0.5 stores 1.5. The values
        ' after LeaveColumns must keep that constant's order.
        SaveRecord("EmployeeLeaves", "EmployeeLeaveId", Id, EmployeeId, FromDate, ToDate, Duplicate, LeaveColumns, LeaveTypeId, LeaveValue, Days * Value, Reason, Status, ApprovedBy, ApprovedDate, Remark)
    End Sub

    Public Sub EditEmployeeLeaveRecord(ByVal Id As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Days As Integer, ByVal LeaveTypeId As Integer,
            ByVal LeaveValue As String, ByVal Reason As String, ByVal Status As String, ByVal ApprovedBy As String, ByVal ApprovedDate As String, ByVal Remark As String,
            ByVal Value As Double, ByRef Duplicate As Integer, ByVal SystemUserId As Object)
        ' The employee is read from the stored record, so both the overlap check and the rewritten
        ' EmployeeId column stay with the record's own employee. SaveRecord's "key <> Id" keeps
        ' the record from clashing with itself.
        SaveRecord("EmployeeLeaves", "EmployeeLeaveId", Id, DatabaseOp.Scalar("SELECT EmployeeId FROM EmployeeLeaves WHERE EmployeeLeaveId = ?", Id), FromDate, ToDate, Duplicate,
            LeaveColumns, LeaveTypeId, LeaveValue, Days * Value, Reason, Status, ApprovedBy, ApprovedDate, Remark)
    End Sub

    ''' <summary>
    ''' The order must match the values passed by the leave Add and Edit methods. The names are
    ''' split on commas and pasted into SQL, so they carry no spaces.
    ''' </summary>
    Private Const LeaveColumns As String = "LeaveTypeId,LeaveValue,TotalLeave,Reason,Status,ApprovedBy,ApprovedDate,Remark"
    ''' <summary>
    ''' The order must match the values passed by the on-duty Add and Edit methods.
    ''' </summary>
    Private Const OnDutyColumns As String = "InTime,OutTime,Duration,Reason,Status,ApprovedBy,ApprovedDate,Remark"

    ''' <summary>Adds (Id 0, Id then the new row) or updates the employee's record of table (key Id) with cols = vals; Result 1 and nothing saved when another of the employee's records there meets the days FromDate..ToDate.</summary>
    Private Shared Sub SaveRecord(ByVal table As String, ByVal key As String, ByRef Id As Integer, ByVal EmployeeId As Object, ByVal FromDate As Date, ByVal ToDate As Date,
            ByRef Result As Integer, ByVal cols As String, ByVal ParamArray vals() As Object)
        ' The overlap test includes both ends and compares dates only. Against an existing record
        ' 5 to 7, a new 7 to 9 clashes (5 <= 9 and 7 >= 7), while 8 to 9 does not (7 >= 8 fails).
        ' table and key are pasted into the SQL.
        Result = If(CInt(DatabaseOp.Scalar("SELECT COUNT(*) FROM " & table & " WHERE EmployeeId = ? AND FromDate <= ? AND ToDate >= ? AND " & key & " <> ?",
            EmployeeId, ToDate.Date, FromDate.Date, Id)) > 0, 1, 0)
        ' Nothing is written on a clash, and Id stays as it was (0 for adds).
        If Result = 1 Then Return
        ' names and all run in the same order: EmployeeId, FromDate, ToDate, then cols paired with
        ' vals. For a leave record that is 3 + 8 = 11 of each. The dates are stored without time.
        Dim names = ("EmployeeId,FromDate,ToDate," & cols).Split(","c), all = New Object() {EmployeeId, FromDate.Date, ToDate.Date}.Concat(vals).ToArray()
        If Id = 0 Then
            ' One ? per name, filled by all in order.
            Id = DatabaseOp.Insert("INSERT INTO " & table & " (" & String.Join(",", names) & ") VALUES (" & String.Join(",", names.Select(Function(c) "?")) & ")", all)
        Else
            ' Every column is rewritten, EmployeeId included. Id is appended as the last argument,
            ' for the key in WHERE.
            DatabaseOp.Execute("UPDATE " & table & " SET " & String.Join(", ", names.Select(Function(c) c & " = ?")) & " WHERE " & key & " = ?", all.Concat({CObj(Id)}).ToArray())
        End If
    End Sub

    ''' <summary>Result 1 when there is no such record.</summary>
    Public Sub DeleteEmployeeLeaveRecord(ByVal Id As Integer, ByRef Result As Integer, ByVal SystemUserId As Object)
        ' Result is 1 when Execute reports 0 rows.
        Result = If(DatabaseOp.Execute("DELETE FROM EmployeeLeaves WHERE EmployeeLeaveId = ?", Id) = 0, 1, 0)
    End Sub

    ''' <summary>Gives the employee a balance row for each leave type in the year (allocated the type's yearly limit) and counts the approved leave taken.</summary>
    Public Sub RecalculateLeaves(ByVal Year As Integer, ByVal EmployeeId As Integer)
        ' Adds a balance row for each leave type, allocated its YearlyLimit. INSERT IGNORE skips
        ' rows a unique key rejects, so where one covers EmployeeId, Year and LeaveTypeId, an
        ' allocation already set is kept. This runs first so the UPDATE below finds a row for
        ' every type.
        DatabaseOp.Execute("INSERT IGNORE INTO EmployeeLeaveTypes (EmployeeId, Year, LeaveTypeId, LeavesAllocated) SELECT ?, ?, LeaveTypeId, YearlyLimit FROM LeaveTypes", EmployeeId, Year)
        ' LeavesTaken is the sum of TotalLeave over Approved records of that type whose FromDate
        ' falls in the year. A leave from 30 December to 2 January with TotalLeave 4 counts all 4
        ' in December's year. A type with no such record gets 0 through IFNULL.
        DatabaseOp.Execute("UPDATE EmployeeLeaveTypes a SET LeavesTaken = (SELECT IFNULL(SUM(TotalLeave), 0) FROM EmployeeLeaves l WHERE l.EmployeeId = a.EmployeeId " &
            "AND l.LeaveTypeId = a.LeaveTypeId AND YEAR(l.FromDate) = a.Year AND l.Status = 'Approved') WHERE a.EmployeeId = ? AND a.Year = ?", EmployeeId, Year)
    End Sub

    ''' <summary>Each leave type with the employee's allocation (the yearly limit until set) and leave taken in the year.</summary>
    Public Sub GetEmployeeLeaveSummary(ByRef ds As DataSet, ByVal Year As String, ByVal EmployeeId As Integer)
        ' The employee and year sit in the ON clause, not WHERE, so every leave type is listed
        ' even without a balance row. Such a type falls back to YearlyLimit with 0 taken. For
        ' example, a limit of 12 and no row shows 12, 0 and 12, while a row with 10 allocated and
        ' 3 taken shows a balance of 7. CInt throws on a Year that is not a number.
        DatabaseOp.Fill(ds, "SELECT t.LeaveTypeId, t.LeaveTypeCode, t.LeaveType, IFNULL(a.LeavesAllocated, t.YearlyLimit) AS LeavesAllocated, IFNULL(a.LeavesTaken, 0) AS LeavesTaken, " &
            "IFNULL(a.LeavesAllocated, t.YearlyLimit) - IFNULL(a.LeavesTaken, 0) AS Balance FROM LeaveTypes t LEFT JOIN EmployeeLeaveTypes a ON a.LeaveTypeId = t.LeaveTypeId " &
            "AND a.EmployeeId = ? AND a.Year = ? ORDER BY t.LeaveTypeCode", EmployeeId, CInt(Year))
    End Sub

    Public Sub EditEmployeeLeaveType(ByVal LeavesAllocated As Double, ByVal EmployeeId As Integer, ByVal Year As String, ByVal LeaveTypeId As Integer, ByRef Result As Integer,
            ByVal SystemUserId As Object)
        ' Result is always 0 here.
        Result = 0
        ' Creates the balance row, or replaces only LeavesAllocated and keeps LeavesTaken. The
        ' update branch fires only when a unique key catches the duplicate employee, year and
        ' type.
        DatabaseOp.Execute("INSERT INTO EmployeeLeaveTypes (EmployeeId, Year, LeaveTypeId, LeavesAllocated) VALUES (?, ?, ?, ?) ON DUPLICATE KEY UPDATE LeavesAllocated = VALUES(LeavesAllocated)",
            EmployeeId, CInt(Year), LeaveTypeId, LeavesAllocated)
    End Sub

    ''' <summary>The employee's balance rows of the year: LeaveTypeId, LeavesAllocated, LeavesTaken.</summary>
    Public Sub LoadEmployeeLeaveSummaryByFilter(ByRef ds As DataSet, ByVal Year As String, ByVal EmployeeId As String)
        ' Only stored rows are returned, so types with no balance row are absent, unlike in
        ' GetEmployeeLeaveSummary. EmployeeId is the internal Id, as a string.
        DatabaseOp.Fill(ds, "SELECT LeaveTypeId, LeavesAllocated, LeavesTaken FROM EmployeeLeaveTypes WHERE EmployeeId = ? AND Year = ?", CInt(EmployeeId), CInt(Year))
    End Sub

    Public Sub GetEmployeesListForLeaveSummary(ByRef ds As DataSet, ByVal CompanyId As Integer, ByVal DepartmentId As Integer, ByVal DesignationId As Integer,
            ByVal EmploymentTypeId As Integer, ByVal EmployeeId As String, ByVal EmployeeName As String, ByVal Status As String, ByVal PageSize As Integer,
            ByVal PageNumber As Integer, ByRef TotalRecords As Integer, ByVal SystemUserId As Object, ByVal Columns As String)
        ' Same filters, paging and Columns as the employee list.
        GetEmployeesList(ds, CompanyId, DepartmentId, DesignationId, EmploymentTypeId, EmployeeId, EmployeeName, Status, PageSize, PageNumber, TotalRecords, SystemUserId, Columns)
    End Sub

    ' On-duty records. Status "All" or a status; ODType is always "All".
    Public Sub GetEmployeeOnDuty(ByRef ds As DataSet, ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal CompanyId As Integer, ByVal DepartmentId As Integer,
            ByVal EmployeeId As String, ByVal EmployeeName As String, ByVal Status As String, ByVal ODType As String, ByVal PageSize As Integer,
            ByVal PageNumber As Integer, ByRef TotalRecords As Integer, ByVal SystemUserId As Object, ByVal Columns As String)
        ' Same shared-day test as GetEmployeeLeaves, with no type filter.
        FillRecords(ds, OnDutyView, "FromDate <= ? AND ToDate >= ?", {ToDate.Date, FromDate.Date}, Status, CompanyId, DepartmentId, EmployeeId, EmployeeName, PageSize, PageNumber,
            TotalRecords, Columns, "FromDate, EmployeeId")
    End Sub

    ''' <summary>Result 1 and nothing saved when the employee has another on-duty record on any of the days.</summary>
    Public Sub AddEmployeeOnDutyRecord(ByVal EmployeeId As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal InTime As DateTime, ByVal OutTime As DateTime,
            ByVal Duration As Integer, ByVal Reason As String, ByVal Status As String, ByVal ApprovedBy As String, ByVal ApprovedDate As String, ByVal Remark As String,
            ByRef Id As Integer, ByRef Result As Integer, ByVal SystemUserId As Object)
        ' Id 0 makes SaveRecord insert. On success Id becomes the new record's.
        Id = 0
        ' The values after OnDutyColumns follow that constant's order.
        SaveRecord("EmployeeOnDutyRecords", "EmployeeOnDutyRecordId", Id, EmployeeId, FromDate, ToDate, Result, OnDutyColumns, InTime, OutTime, Duration, Reason, Status, ApprovedBy, ApprovedDate, Remark)
    End Sub

    Public Sub EditEmployeeOnDutyRecord(ByVal Id As Integer, ByVal EmployeeId As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal InTime As DateTime,
            ByVal OutTime As DateTime, ByVal Duration As Integer, ByVal Reason As String, ByVal Status As String, ByVal ApprovedBy As String, ByVal ApprovedDate As String,
            ByVal Remark As String, ByRef Result As Integer, ByVal SystemUserId As Object)
        ' Unlike the leave edit, the employee comes from the caller. The record may therefore move
        ' to another employee, and its overlap is checked against that employee's other records.
        SaveRecord("EmployeeOnDutyRecords", "EmployeeOnDutyRecordId", Id, EmployeeId, FromDate, ToDate, Result, OnDutyColumns, InTime, OutTime, Duration, Reason, Status, ApprovedBy, ApprovedDate, Remark)
    End Sub

    ''' <summary>The on-duty record; EmployeeId is the employee's internal Id.</summary>
    Public Sub GetEmployeeOnDutyDetails(ByRef ds As DataSet, ByVal Id As Integer)
        DatabaseOp.Fill(ds, "SELECT * FROM EmployeeOnDutyRecords WHERE EmployeeOnDutyRecordId = ?", Id)
    End Sub

    ''' <summary>Result 1 when there is no such record.</summary>
    Public Sub DeleteEmployeeOnDutyRecord(ByVal Id As Integer, ByRef Result As Integer, ByVal SystemUserId As Object)
        ' Result is 1 when Execute reports 0 rows.
        Result = If(DatabaseOp.Execute("DELETE FROM EmployeeOnDutyRecords WHERE EmployeeOnDutyRecordId = ?", Id) = 0, 1, 0)
    End Sub

End Class
