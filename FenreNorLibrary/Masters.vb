''' <summary>The master tables: companies and their documents, departments, designations, employment types, holidays, leave types, shifts, rosters, attendance rules, master settings and the attendance freeze.</summary>
Public Class Masters

    ''' <summary>Adds (id 0, id then set to the new row) or updates the row of table keyed by key with cols = vals; result 1 and nothing saved when another row matches dupWhere.</summary>
    Private Shared Sub Save(ByVal table As String, ByVal key As String, ByVal dupWhere As String, ByVal dupArgs As Object(), ByRef id As Integer, ByRef result As Integer, ByVal cols As String, ByVal ParamArray vals() As Object)
        ' Column names come from cols split on commas, so vals must hold one value per name, in
        ' the same order.
        Dim names() As String = cols.Split(","c)
        ' The key <> ? term, fed by id appended after dupArgs, keeps a row from counting as its
        ' own duplicate on update. A dupWhere of "1 = 0" never matches and turns the check off.
        ' Example: renaming a department to the name of another department of the same company
        ' counts 1, so result is 1 and nothing is written.
        result = If(CInt(DatabaseOp.Scalar("SELECT COUNT(*) FROM " & table & " WHERE (" & dupWhere & ") AND " & key & " <> ?", dupArgs.Concat({CObj(id)}).ToArray())) > 0, 1, 0)
        If result = 1 Then Return
        If id = 0 Then
            ' One ? per column: "CompanyName,Description" gives VALUES (?,?).
            id = DatabaseOp.Insert("INSERT INTO " & table & " (" & cols & ") VALUES (" & String.Join(",", names.Select(Function(c) "?")) & ")", vals)
        Else
            ' Values fill the SET markers in order, and id, appended last, fills the key marker.
            ' For example, "Designation,Grade,Description" gives Designation = ?, Grade = ?,
            ' Description = ? WHERE DesignationId = ?.
            DatabaseOp.Execute("UPDATE " & table & " SET " & String.Join(", ", names.Select(Function(c) c & " = ?")) & " WHERE " & key & " = ?", vals.Concat({CObj(id)}).ToArray())
        End If
    End Sub

    ''' <summary>Deletes the row unless a use ("Table WHERE condition", its ? markers all taking id) counts rows: result is then that use's number, from 1.</summary>
    Private Shared Sub Remove(ByVal table As String, ByVal key As String, ByVal id As Integer, ByRef result As Integer, ByVal ParamArray uses() As String)
        ' 0 means the row was deleted.
        result = 0
        For i As Integer = 0 To uses.Length - 1
            ' Every ? in the use's text receives id, counted character by character; the first use
            ' of DeleteHolidayGroup has three markers, so id is passed three times. Uses are
            ' checked in order, and the first that counts rows stops the delete.
            If CInt(DatabaseOp.Scalar("SELECT COUNT(*) FROM " & uses(i), Enumerable.Repeat(CObj(id), uses(i).Count(Function(c) c = "?"c)).ToArray())) > 0 Then
                result = i + 1
                Return
            End If
        Next
        ' Reached only when no use counts rows.
        DatabaseOp.Execute("DELETE FROM " & table & " WHERE " & key & " = ?", id)
    End Sub

    ' Companies: a system user sees all when CompanyAccess is empty, else the ids in its ";"-list.
    Public Sub GetCompanies(ByRef ds As DataSet, ByVal SystemUserId As Integer)
        ' The join fixes the one system user, so an unknown SystemUserId yields no companies. The
        ' ";" prefix and the "%;id;%" pattern match whole ids only, and they need a ";" after
        ' every id. For example, "2;5;" becomes ";2;5;" and gives companies 2 and 5 but not 12,
        ' while "2;5" gives only 2.
        DatabaseOp.Fill(ds, "SELECT c.CompanyId, c.CompanyName, c.Description FROM Companies c JOIN SystemUsers u ON u.SystemUserId = ? " &
            "WHERE COALESCE(u.CompanyAccess, '') = '' OR CONCAT(';', u.CompanyAccess) LIKE CONCAT('%;', c.CompanyId, ';%') ORDER BY c.CompanyName", SystemUserId)
    End Sub

    Public Sub GetCompanyDetails(ByVal CompanyId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT CompanyId, CompanyName, Description, Logo FROM Companies WHERE CompanyId = ?", CompanyId)
    End Sub

    ''' <summary>A Logo of Nothing keeps the stored one.</summary>
    Public Sub AddEditCompany(ByVal CompanyName As String, ByVal Description As String, ByRef CompanyId As Integer, ByVal Logo As Byte(), ByRef Result As Integer)
        ' Without a Logo the column is left out of both cols and values, so an update keeps the
        ' stored logo. Company names must be unique across all companies.
        Save("Companies", "CompanyId", "CompanyName = ?", {CompanyName}, CompanyId, Result, "CompanyName,Description" & If(Logo Is Nothing, "", ",Logo"),
             If(Logo Is Nothing, New Object() {CompanyName, Description}, New Object() {CompanyName, Description, Logo}))
    End Sub

    Public Sub DeleteCompany(ByVal CompanyId As Integer, ByRef Result As Integer)
        ' The one use counts the company itself when it still has departments or employees, so
        ' Result 1 means it is in use. Its single marker takes CompanyId.
        Remove("Companies", "CompanyId", CompanyId, Result, "Companies c WHERE c.CompanyId = ? AND (EXISTS (SELECT 1 FROM Departments d WHERE d.CompanyId = c.CompanyId) " &
               "OR EXISTS (SELECT 1 FROM Employees e WHERE e.CompanyId = c.CompanyId))")
    End Sub

    Public Sub GetCompanyDocumentList(ByRef ds As DataSet, ByVal CompanyId As Integer)
        DatabaseOp.Fill(ds, "SELECT CompanyDocumentId, DocumentName, DocumentDate, FileName, Description FROM CompanyDocuments WHERE CompanyId = ? ORDER BY DocumentDate DESC", CompanyId)
    End Sub

    Public Sub GetCompanyDocumentDetails(ByRef ds As DataSet, ByVal CompanyDocumentId As Integer)
        DatabaseOp.Fill(ds, "SELECT CompanyDocumentId, CompanyId, DocumentName, DocumentDate, FileName, DocumentImage, Description FROM CompanyDocuments WHERE CompanyDocumentId = ?", CompanyDocumentId)
    End Sub

    Public Sub AddEditCompanyDocument(ByVal DocumentName As String, ByVal FileName As String, ByVal DocumentDate As DateTime, ByVal DocumentImage As Byte(), ByVal Description As String,
                                      ByVal CompanyId As Integer, ByRef CompanyDocumentId As Integer, ByVal SystemUserId As Integer)
        ' "1 = 0" turns the duplicate check off, and the literal 0 receives the result, which is
        ' then discarded. A new document gets its id back in CompanyDocumentId. Every save writes
        ' DocumentImage with the other columns, and UpdatedBy takes SystemUserId.
        Save("CompanyDocuments", "CompanyDocumentId", "1 = 0", {}, CompanyDocumentId, 0, "DocumentName,FileName,DocumentDate,DocumentImage,Description,CompanyId,UpdatedBy",
             DocumentName, FileName, DocumentDate, DocumentImage, Description, CompanyId, SystemUserId)
    End Sub

    Public Sub DeleteCompanyDocument(ByVal CompanyDocumentId As Integer, ByVal SystemUserId As Integer)
        ' Deletes without any in-use check.
        DatabaseOp.Execute("DELETE FROM CompanyDocuments WHERE CompanyDocumentId = ?", CompanyDocumentId)
    End Sub

    ' Departments: names are unique within a company; Grade is the sort order.
    Public Sub GetDepartments(ByVal CompanyId As Integer, ByVal DepartmentName As String, ByRef ds As DataSet)
        ' The name is wrapped in %, so an empty name lists all the company's departments and any
        ' text matches anywhere in the name. A % or _ in the name acts as a wildcard.
        DatabaseOp.Fill(ds, "SELECT DepartmentId, DepartmentName, Code, Grade, Description, CompanyId FROM Departments WHERE CompanyId = ? AND DepartmentName LIKE ? ORDER BY Grade, DepartmentName",
                        CompanyId, "%" & DepartmentName & "%")
    End Sub

    Public Sub GetDepartmentDetails(ByVal DepartmentId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT DepartmentId, DepartmentName, Description, Code, Grade, CompanyId FROM Departments WHERE DepartmentId = ?", DepartmentId)
    End Sub

    Public Sub AddEditDepartment(ByVal CompanyId As Integer, ByVal DepartmentName As String, ByVal Grade As Integer, ByVal Code As String, ByVal Description As String, ByRef DepartmentId As Integer, ByRef Result As Integer)
        ' Duplicate names are checked only within the same company; another company may use the
        ' name.
        Save("Departments", "DepartmentId", "DepartmentName = ? AND CompanyId = ?", {DepartmentName, CompanyId}, DepartmentId, Result, "CompanyId,DepartmentName,Grade,Code,Description",
             CompanyId, DepartmentName, Grade, Code, Description)
    End Sub

    Public Sub DeleteDepartment(ByVal DepartmentId As Integer, ByRef Result As Integer)
        ' Result 1 while any employee is still in the department.
        Remove("Departments", "DepartmentId", DepartmentId, Result, "Employees WHERE DepartmentId = ?")
    End Sub

    Public Sub GetDesignations(ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT DesignationId, Designation, Grade, Description FROM Designations ORDER BY Grade, Designation")
    End Sub

    Public Sub GetDesignationDetails(ByVal DesignationId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT DesignationId, Designation, Grade, Description FROM Designations WHERE DesignationId = ?", DesignationId)
    End Sub

    Public Sub AddEditDesignation(ByVal Designation As String, ByVal Grade As Integer, ByVal Description As String, ByRef DesignationId As Integer, ByRef Result As Integer)
        ' Designations must be unique by name across the whole table.
        Save("Designations", "DesignationId", "Designation = ?", {Designation}, DesignationId, Result, "Designation,Grade,Description", Designation, Grade, Description)
    End Sub

    Public Sub DeleteDesignation(ByVal DesignationId As Integer, ByRef Result As Integer)
        ' Result 1 while any employee has the designation.
        Remove("Designations", "DesignationId", DesignationId, Result, "Employees WHERE DesignationId = ?")
    End Sub

    Public Sub GetEmploymentTypes(ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT EmploymentTypeId, EmploymentType, Description FROM EmploymentTypes ORDER BY EmploymentType")
    End Sub

    Public Sub GetEmploymentTypeDetails(ByVal EmploymentTypeId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT EmploymentTypeId, EmploymentType, Description FROM EmploymentTypes WHERE EmploymentTypeId = ?", EmploymentTypeId)
    End Sub

    Public Sub AddEditEmploymentType(ByVal EmploymentType As String, ByVal Description As String, ByRef EmploymentTypeId As Integer, ByRef Result As Integer)
        Save("EmploymentTypes", "EmploymentTypeId", "EmploymentType = ?", {EmploymentType}, EmploymentTypeId, Result, "EmploymentType,Description", EmploymentType, Description)
    End Sub

    Public Sub DeleteEmploymentType(ByVal EmploymentTypeId As Integer, ByRef Result As Integer)
        ' Result 1 while any employee has this employment type.
        Remove("EmploymentTypes", "EmploymentTypeId", EmploymentTypeId, Result, "Employees WHERE EmploymentTypeId = ?")
    End Sub

    ' Holiday groups: group 1, "General Holidays", holds everyone's holidays; the others are optional groups.
    Public Sub GetHolidayGroups(ByRef ds As DataSet, ByVal WithGeneral As Boolean)
        ' WithGeneral True passes 1, which makes the first test true for every row. False passes
        ' 0, leaving only groups other than 1.
        DatabaseOp.Fill(ds, "SELECT HolidayGroupId, HolidayGroupName, Description FROM HolidayGroups WHERE ? <> 0 OR HolidayGroupId <> 1 ORDER BY HolidayGroupId", If(WithGeneral, 1, 0))
    End Sub

    Public Sub GetHolidayGroupDetails(ByVal HolidayGroupId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT HolidayGroupId, HolidayGroupName, Description FROM HolidayGroups WHERE HolidayGroupId = ?", HolidayGroupId)
    End Sub

    Public Sub AddEditHolidayGroup(ByVal HolidayGroupName As String, ByVal Description As String, ByRef HolidayGroupId As Integer, ByRef Result As Integer)
        ' Group names must be unique.
        Save("HolidayGroups", "HolidayGroupId", "HolidayGroupName = ?", {HolidayGroupName}, HolidayGroupId, Result, "HolidayGroupName,Description", HolidayGroupName, Description)
    End Sub

    ''' <summary>Result 1: employees use the group; 2: it holds holidays.</summary>
    Public Sub DeleteHolidayGroup(ByVal HolidayGroupId As Integer, ByRef Result As Integer)
        ' The first use's three markers each take the id, so the group counts as used when it is
        ' any employee's main group or either optional group.
        Remove("HolidayGroups", "HolidayGroupId", HolidayGroupId, Result,
               "Employees WHERE HolidayGroupId = ? OR OptionalHolidayGroupId1 = ? OR OptionalHolidayGroupId2 = ?", "Holidays WHERE HolidayGroupId = ?")
    End Sub

    ''' <summary>Holidays of a year in a group, or in all groups for group "0".</summary>
    Public Sub GetHolidays(ByVal Year As Integer, ByVal HolidayGroupId As String, ByRef ds As DataSet)
        ' CInt turns the group text into a number and throws on non-numeric text; "0" makes the
        ' first test true, so every group is listed. The inner JOIN drops holidays whose group row
        ' is missing.
        DatabaseOp.Fill(ds, "SELECT h.HolidayId, h.Holiday, h.HolidayDate, h.HolidayGroupId, g.HolidayGroupName FROM Holidays h JOIN HolidayGroups g ON g.HolidayGroupId = h.HolidayGroupId " &
            "WHERE YEAR(h.HolidayDate) = ? AND (? = 0 OR h.HolidayGroupId = ?) ORDER BY h.HolidayDate", Year, CInt(HolidayGroupId), CInt(HolidayGroupId))
    End Sub

    Public Sub GetHolidayDetails(ByVal HolidayId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT HolidayId, Holiday, HolidayDate, HolidayGroupId FROM Holidays WHERE HolidayId = ?", HolidayId)
    End Sub

    ''' <summary>Result 1: the group already has a holiday on that date.</summary>
    Public Sub AddEditHoliday(ByVal Holiday As String, ByVal HolidayDate As Date, ByVal HolidayGroupId As String, ByRef HolidayId As Integer, ByRef Result As Integer)
        ' The date is cut to its day for both the check and the stored value, so two entries at
        ' different times of one day still clash.
        Save("Holidays", "HolidayId", "HolidayDate = ? AND HolidayGroupId = ?", {HolidayDate.Date, CInt(HolidayGroupId)}, HolidayId, Result, "Holiday,HolidayDate,HolidayGroupId",
             Holiday, HolidayDate.Date, CInt(HolidayGroupId))
    End Sub

    Public Sub DeleteHoliday(ByVal HolidayId As Integer)
        ' Deletes without any in-use check.
        DatabaseOp.Execute("DELETE FROM Holidays WHERE HolidayId = ?", HolidayId)
    End Sub

    Public Sub GetLeaveTypes(ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT LeaveTypeId, LeaveTypeCode, LeaveType, YearlyLimit, CarryForwardLimit, IsPaidLeave, Description FROM LeaveTypes ORDER BY LeaveTypeCode")
    End Sub

    Public Sub GetLeaveTypeDetails(ByVal LeaveTypeId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT LeaveTypeId, LeaveTypeCode, LeaveType, YearlyLimit, CarryForwardLimit, IsPaidLeave, Description FROM LeaveTypes WHERE LeaveTypeId = ?", LeaveTypeId)
    End Sub

    Public Sub AddEditLeaveType(ByVal LeaveType As String, ByVal LeaveTypeCode As String, ByVal Description As String, ByVal CarryForwardLimit As Integer, ByVal YearlyLimit As Integer,
                                ByVal IsPaidLeave As Boolean, ByRef LeaveTypeId As Integer, ByRef Result As Integer)
        ' Another type with either the same name or the same code gives Result 1. IsPaidLeave is
        ' stored as 1 or 0.
        Save("LeaveTypes", "LeaveTypeId", "LeaveType = ? OR LeaveTypeCode = ?", {LeaveType, LeaveTypeCode}, LeaveTypeId, Result, "LeaveType,LeaveTypeCode,Description,CarryForwardLimit,YearlyLimit,IsPaidLeave",
             LeaveType, LeaveTypeCode, Description, CarryForwardLimit, YearlyLimit, If(IsPaidLeave, 1, 0))
    End Sub

    Public Sub DeleteLeaveType(ByVal LeaveTypeId As Integer, ByRef Result As Integer)
        ' Result 1 while any leave record uses the type.
        Remove("LeaveTypes", "LeaveTypeId", LeaveTypeId, Result, "EmployeeLeaves WHERE LeaveTypeId = ?")
    End Sub

    ''' <summary>
    ''' Save pairs these names with values by position, so the value lists of AddEditShift and
    ''' UpdateShiftMasterSettings follow this order. "Shift," must stay first for the Substring(6)
    ''' in UpdateShiftMasterSettings.
    ''' </summary>
    Private Const ShiftColumns As String = "Shift,ShiftCode,IsNightShift,IsFlexShift,BeginTime,EndTime,IsBreak1,Break1BeginTime,Break1EndTime,IsBreak2,Break2BeginTime,Break2EndTime"

    Public Sub GetShifts(ByRef ds As DataSet, ByVal flag As Boolean)
        ' Lists all shifts, ordered by ShiftCode.
        DatabaseOp.Fill(ds, "SELECT ShiftId, " & ShiftColumns & " FROM Shifts ORDER BY ShiftCode")
    End Sub

    Public Sub GetShiftDetails(ByVal ShiftId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT ShiftId, " & ShiftColumns & " FROM Shifts WHERE ShiftId = ?", ShiftId)
    End Sub

    Public Sub GetShiftIdByShiftCode(ByVal ShiftCode As String, ByRef ShiftId As Integer)
        ' The two-operand If gives 0 when Scalar returns Nothing, that is, when no shift has the
        ' code.
        ShiftId = CInt(If(DatabaseOp.Scalar("SELECT ShiftId FROM Shifts WHERE ShiftCode = ?", ShiftCode), 0))
    End Sub

    ''' <summary>Result 1: another shift has the name or the code.</summary>
    Public Sub AddEditShift(ByVal Shift As String, ByVal ShiftCode As String, ByVal IsNightShift As Integer, ByVal BeginTime As DateTime, ByVal EndTime As DateTime, ByRef ShiftId As Integer,
                            ByVal IsFlexShift As Integer, ByVal IsBreak1 As Integer, ByVal Break1BeginTime As DateTime, ByVal Break1EndTime As DateTime,
                            ByVal IsBreak2 As Integer, ByVal Break2BeginTime As DateTime, ByVal Break2EndTime As DateTime, ByRef Result As Integer)
        ' Values follow ShiftColumns, so IsFlexShift comes right after IsNightShift although it is
        ' a later parameter.
        Save("Shifts", "ShiftId", "Shift = ? OR ShiftCode = ?", {Shift, ShiftCode}, ShiftId, Result, ShiftColumns,
             Shift, ShiftCode, IsNightShift, IsFlexShift, BeginTime, EndTime, IsBreak1, Break1BeginTime, Break1EndTime, IsBreak2, Break2BeginTime, Break2EndTime)
    End Sub

    Public Sub DeleteShift(ByVal ShiftId As Integer, ByRef Result As Integer)
        ' Both markers take ShiftId: the shift is in use when it is any employee's shift or
        ' appears on any day of any employee's schedule.
        Remove("Shifts", "ShiftId", ShiftId, Result, "Employees e WHERE e.ShiftId = ? OR EXISTS (SELECT 1 FROM EmployeeShifts s WHERE s.EmployeeId = e.Id AND s.ShiftId = ?)")
    End Sub

    Public Sub GetShiftRosters(ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT ShiftRosterId, ShiftRosterName, Description FROM ShiftRosters ORDER BY ShiftRosterName")
    End Sub

    Public Sub GetShiftRostersDetails(ByVal ShiftRosterId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT ShiftRosterId, ShiftRosterName, Description FROM ShiftRosters WHERE ShiftRosterId = ?", ShiftRosterId)
    End Sub

    Public Sub AddEditShiftRoster(ByVal ShiftRosterName As String, ByRef ShiftRosterId As Integer, ByVal Description As String, ByRef Result As Integer)
        ' Roster names must be unique.
        Save("ShiftRosters", "ShiftRosterId", "ShiftRosterName = ?", {ShiftRosterName}, ShiftRosterId, Result, "ShiftRosterName,Description", ShiftRosterName, Description)
    End Sub

    Public Sub DeleteShiftRoster(ByVal ShiftRosterId As Integer, ByRef Result As Integer)
        ' Result 1 while any employee uses the roster.
        Remove("ShiftRosters", "ShiftRosterId", ShiftRosterId, Result, "Employees WHERE ShiftRosterId = ?")
    End Sub

    ''' <summary>
    ''' The column order pairs with the values in AddEditAttendanceRule (after AttendanceRule) and
    ''' in UpdateAttRuleMasterSettings.
    ''' </summary>
    Private Const RuleColumns As String = "LateComingGraceTime,EarlyGoingGraceTime,AttendanceFormula,WeeklyOff1,WeeklyOff2,WeeklyHalfDay,FullDayDuration,HalfDayDuration,DeductBreakHrs"

    Public Sub GetAttendanceRules(ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT AttendanceRuleId, AttendanceRule, " & RuleColumns & " FROM AttendanceRules ORDER BY AttendanceRule")
    End Sub

    Public Sub GetAttendanceRules(ByVal AttendanceRuleId As Integer, ByRef ds As DataSet)
        ' The overload with an id returns only that rule.
        DatabaseOp.Fill(ds, "SELECT AttendanceRuleId, AttendanceRule, " & RuleColumns & " FROM AttendanceRules WHERE AttendanceRuleId = ?", AttendanceRuleId)
    End Sub

    Public Sub AddEditAttendanceRule(ByVal AttendanceRule As String, ByVal LateComingGraceTime As Integer, ByVal EarlyGoingGraceTime As Integer, ByVal AttendanceFormula As String,
                                     ByVal WeeklyOff1 As String, ByVal WeeklyOff2 As String, ByVal WeeklyHalfDay As String, ByVal FullDayDuration As Integer, ByVal HalfDayDuration As Integer,
                                     ByRef AttendanceRuleId As Integer, ByVal DeductBreakHrs As Integer, ByRef Result As Integer)
        ' AttendanceRule is put before the shared columns, so its value comes first.
        Save("AttendanceRules", "AttendanceRuleId", "AttendanceRule = ?", {AttendanceRule}, AttendanceRuleId, Result, "AttendanceRule," & RuleColumns,
             AttendanceRule, LateComingGraceTime, EarlyGoingGraceTime, AttendanceFormula, WeeklyOff1, WeeklyOff2, WeeklyHalfDay, FullDayDuration, HalfDayDuration, DeductBreakHrs)
    End Sub

    Public Sub DeleteAttendanceRule(ByVal AttendanceRuleId As Integer, ByRef Result As Integer)
        ' Result 1 while any employee follows the rule.
        Remove("AttendanceRules", "AttendanceRuleId", AttendanceRuleId, Result, "Employees WHERE AttendanceRuleId = ?")
    End Sub

    Public Sub GetMasterSettings(ByRef ds As DataSet)
        ' Returns every column and row of MasterSettings.
        DatabaseOp.Fill(ds, "SELECT * FROM MasterSettings")
    End Sub

    ''' <summary>Result 1 when the update fails.</summary>
    Private Shared Sub UpdateSettings(ByVal cols As String, ByRef Result As Integer, ByVal ParamArray vals() As Object)
        Try
            ' There is no WHERE, so every MasterSettings row gets the values; Result is 0 even
            ' when the table has no row.
            DatabaseOp.Execute("UPDATE MasterSettings SET " & String.Join(", ", cols.Split(","c).Select(Function(c) c & " = ?")), vals)
            Result = 0
        Catch ex As Exception
            ' Any database error gives 1.
            Result = 1
        End Try
    End Sub

    Public Sub UpdateShiftMasterSettings(ByVal ShiftName As String, ByVal ShiftCode As String, ByVal IsNightShift As Integer, ByVal BeginTime As DateTime, ByVal EndTime As DateTime,
                                         ByVal IsFlexShift As Integer, ByVal IsBreak1 As Integer, ByVal Break1BeginTime As DateTime, ByVal Break1EndTime As DateTime,
                                         ByVal IsBreak2 As Integer, ByVal Break2BeginTime As DateTime, ByVal Break2EndTime As DateTime, ByRef Result As Integer)
        ' Substring(6) cuts the six characters "Shift," so the list becomes
        ' "ShiftName,ShiftCode,IsNightShift,..."; the twelve values then pair with these twelve
        ' columns.
        UpdateSettings("ShiftName," & ShiftColumns.Substring(6), Result,
                       ShiftName, ShiftCode, IsNightShift, IsFlexShift, BeginTime, EndTime, IsBreak1, Break1BeginTime, Break1EndTime, IsBreak2, Break2BeginTime, Break2EndTime)
    End Sub

    Public Sub UpdateAttRuleMasterSettings(ByVal LateComingGraceTime As Integer, ByVal EarlyGoingGraceTime As Integer, ByVal AttendanceFormula As String, ByVal WeeklyOff1 As String,
                                           ByVal WeeklyOff2 As String, ByVal WeeklyHalfDay As String, ByVal FullDayDuration As Integer, ByVal HalfDayDuration As Integer,
                                           ByVal DeductBreakHrs As Integer, ByRef Result As Integer)
        ' Nine values for the nine RuleColumns, in that order.
        UpdateSettings(RuleColumns, Result, LateComingGraceTime, EarlyGoingGraceTime, AttendanceFormula, WeeklyOff1, WeeklyOff2, WeeklyHalfDay, FullDayDuration, HalfDayDuration, DeductBreakHrs)
    End Sub

    ' Attendance freeze: a record freezes its month up to its day.
    Public Sub GetFreezeMonths(ByRef ds As DataSet)
        ' Latest year and month first.
        DatabaseOp.Fill(ds, "SELECT FreezeMonthId, FreezeYear, FreezeMonth, FreezeDay FROM FreezeMonths ORDER BY FreezeYear DESC, FreezeMonth DESC")
    End Sub

    Public Sub GetFreezeMonthDetail(ByVal FreezeMonthId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT FreezeMonthId, FreezeDay, FreezeMonth, FreezeYear FROM FreezeMonths WHERE FreezeMonthId = ?", FreezeMonthId)
    End Sub

    Public Sub AddEditFreezeRecord(ByVal FreezeDay As Integer, ByVal FreezeMonth As Integer, ByVal FreezeYear As Integer, ByVal FreezeMonthId As Integer)
        ' No duplicate check, and the result is discarded. FreezeMonthId is ByVal, so a new
        ' record's id never reaches the caller; 0 adds a record and any other id updates that
        ' record. Several records may exist for one month.
        Save("FreezeMonths", "FreezeMonthId", "1 = 0", {}, FreezeMonthId, 0, "FreezeDay,FreezeMonth,FreezeYear", FreezeDay, FreezeMonth, FreezeYear)
    End Sub

    Public Sub DeleteFreezeRecord(ByVal FreezeMonthId As Integer)
        ' Deletes without any check.
        DatabaseOp.Execute("DELETE FROM FreezeMonths WHERE FreezeMonthId = ?", FreezeMonthId)
    End Sub

    ''' <summary>IsFreezed 1 when the date ("yyyy-MM-dd") lies in a frozen part of its month.</summary>
    Public Sub CheckIsFreezed(ByVal AttendanceDate As String, ByRef IsFreezed As Integer)
        ' ParseExact accepts only "yyyy-MM-dd" and throws a FormatException for anything else,
        ' slashes included.
        Dim d As Date = Date.ParseExact(AttendanceDate, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
        ' A record of the same year and month with FreezeDay at or after the date's day freezes
        ' it: with FreezeDay 10, day 10 is frozen and day 11 is not. With several records for the
        ' month, the largest FreezeDay decides.
        IsFreezed = If(CInt(DatabaseOp.Scalar("SELECT COUNT(*) FROM FreezeMonths WHERE FreezeYear = ? AND FreezeMonth = ? AND FreezeDay >= ?", d.Year, d.Month, d.Day)) > 0, 1, 0)
    End Sub

End Class
