''' <summary>Employee self-service: what employees do for themselves, and what their department heads approve.</summary>
Public Class EssManagement

    ''' <summary>
    ''' Shared FROM part for the employee queries. The LEFT JOINs keep employees that have no
    ''' company or department, and the trailing space lets callers append more joins directly.
    ''' </summary>
    Private Const EmployeesFrom As String = " FROM Employees LEFT JOIN Companies ON Companies.CompanyId = Employees.CompanyId " &
        "LEFT JOIN Departments ON Departments.DepartmentId = Employees.DepartmentId "

    ''' <summary>A page's filter as MariaDB runs it.</summary>
    Private Shared Function Where(ByVal filter As String) As String
        ' The always-true 1 = 1 keeps the WHERE valid when the filter adds nothing. It also lets
        ' further conditions follow with AND, as Holidays does with its group condition.
        Return " WHERE 1 = 1 " & DatabaseOp.Filter(filter)
    End Function

    ''' <summary>Dates as the pages write them (yyyy/MM/dd, MM-dd-yyyy, or the server's own form).</summary>
    Private Shared Function ToDate(ByVal text As String) As Object
        Dim d As Date
        ' The exact forms are tried first with the invariant culture, so slash and dash dates read
        ' the same on any server. Only when none match does Date.TryParse fall back to the current
        ' culture, which also accepts a bare time such as "09:30" and gives today's date at that
        ' time.
        If Date.TryParseExact(text, New String() {"yyyy/MM/dd", "yyyy-MM-dd", "MM-dd-yyyy", "yyyy/MM/dd H:m:s", "yyyy-MM-dd H:m:s"}, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) OrElse Date.TryParse(text, d) Then Return d
        ' DBNull lets callers pass the result straight as a query parameter, so an unreadable date
        ' is stored as NULL; UpdateEmployeeDetailsById tests for it.
        Return DBNull.Value
    End Function

    ''' <summary>Runs a write; result 0 when it changed a row, 1 otherwise.</summary>
    Private Shared Function Run(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        Try
            ' Zero affected rows also gives 1, so an UPDATE or DELETE whose WHERE no longer
            ' matches (for example a leave already approved) reports 1 just like an error.
            Return If(DatabaseOp.Execute(sql, args) > 0, 0, 1)
        Catch ex As Exception
            ' Every exception becomes 1, so callers cannot tell a database failure from a write
            ' that matched no row.
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Fills ds with the employee row whose ESS login and password both match as stored; the table
    ''' is empty when none does. The Id returned is the internal Id that the leave, on-duty and
    ''' shift tables keep in their EmployeeId columns.
    ''' </summary>
    Public Sub Login(ByVal LoginId As String, ByVal Password As String, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT Id, EmployeeId, EmployeeName, DepartmentId, CompanyId, ESSRole FROM Employees " &
            "WHERE ESSLogin = ? AND ESSPassword = ?", LoginId, Password)
    End Sub

    ''' <summary>The departments the employee heads.</summary>
    Public Sub CheckForDepartmentHead(ByVal Id As Integer, ByRef ds As DataSet)
        ' Id is the employee's internal Id; an empty table means the employee heads no department.
        DatabaseOp.Fill(ds, "SELECT DepartmentId FROM DepartmentHeads WHERE EmployeeId = ?", Id)
    End Sub

    Public Sub GetCompanies(ByRef ds As DataSet, ByVal CompanyId As Integer)
        ' Returns only the one company of the id, not a list.
        DatabaseOp.Fill(ds, "SELECT CompanyId, CompanyName FROM Companies WHERE CompanyId = ?", CompanyId)
    End Sub

    Public Sub GetDepartments(ByRef ds As DataSet, ByVal EmployeeId As String, ByVal DepartmentId As String)
        ' Returns at most one row, the department of DepartmentId.
        DatabaseOp.Fill(ds, "SELECT DepartmentId, DepartmentName FROM Departments WHERE DepartmentId = ?", DepartmentId)
    End Sub

    ''' <summary>The departments a head or HR executive may look at: "All" of the company, or the listed ids ("3,7").</summary>
    Public Sub GetAccessibleDepartments(ByRef ds As DataSet, ByVal EmployeeId As String, ByVal DepartmentAccess As String, ByVal CompanyId As String)
        ' Each ? takes one value, so DepartmentAccess is passed twice; Nothing becomes "", which
        ' is neither "All" nor any id, so no rows come back. FIND_IN_SET matches exact
        ' comma-separated items: "3,7" gives departments 3 and 7, while "3, 7" misses 7 because of
        ' the space.
        DatabaseOp.Fill(ds, "SELECT DepartmentId, DepartmentName FROM Departments WHERE CompanyId = ? AND (? = 'All' OR FIND_IN_SET(DepartmentId, ?) > 0) ORDER BY DepartmentName",
            CompanyId, If(DepartmentAccess, ""), If(DepartmentAccess, ""))
    End Sub

    Public Sub GetAllEmployeesList(ByRef ds As DataSet, ByVal Filter As String)
        ' The filter comes after all four joins, so it may test columns of Employees, Companies,
        ' Departments, Designations or EmploymentTypes.
        DatabaseOp.Fill(ds, "SELECT Employees.Id, Employees.EmployeeId, Employees.EmployeeName, Departments.DepartmentName, Designations.Designation, " &
            "EmploymentTypes.EmploymentType, Employees.EMail, Employees.ContactNumber" & EmployeesFrom &
            "LEFT JOIN Designations ON Designations.DesignationId = Employees.DesignationId " &
            "LEFT JOIN EmploymentTypes ON EmploymentTypes.EmploymentTypeId = Employees.EmploymentTypeId" & Where(Filter) & " ORDER BY Employees.EmployeeId")
    End Sub

    Public Sub GetEmployeesList(ByRef ds As DataSet, ByVal Filter As String)
        ' Runs the same query and filter as GetAllEmployeesList.
        GetAllEmployeesList(ds, Filter)
    End Sub

    Public Sub GetEmploymentTypes(ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT EmploymentTypeId, EmploymentType FROM EmploymentTypes ORDER BY EmploymentType")
    End Sub

    Public Sub GetEmployeeDetailsById(ByRef ds As DataSet, ByVal Id As String)
        ' Employees.* is followed by the looked-up names; an unknown Id gives an empty table.
        DatabaseOp.Fill(ds, "SELECT Employees.*, EmploymentTypes.EmploymentType, Departments.DepartmentName, Designations.Designation" & EmployeesFrom &
            "LEFT JOIN Designations ON Designations.DesignationId = Employees.DesignationId " &
            "LEFT JOIN EmploymentTypes ON EmploymentTypes.EmploymentTypeId = Employees.EmploymentTypeId WHERE Employees.Id = ?", Id)
    End Sub

    ''' <summary>Saves the fields an employee may change on the profile page; status 1, and nothing written, for an unreadable date of birth.</summary>
    Public Sub UpdateEmployeeDetailsById(ByVal Employee As EssEmployee, ByRef Status As Integer)
        Status = 0
        ' The date is checked before any write, so a bad date leaves the whole profile unchanged.
        If ToDate(Employee.DOB) Is DBNull.Value Then
            Status = 1
            Return
        End If
        Try
            With Employee
                ' Values pair with the ? markers by position, so this list must follow the SET
                ' order. The last value, .EmployeeId, is matched against Employees.Id. Status
                ' stays 0 even when no row has that Id.
                DatabaseOp.Execute("UPDATE Employees SET DOB = ?, EmployeeSex = ?, BloodGroup = ?, FatherName = ?, MotherName = ?, SpouseName = ?, ContactNumber = ?, " &
                    "AlternateContactNumber = ?, EmergencyContact = ?, EMail = ?, PersonalEMail = ?, PermanentAddress = ?, PresentAddress = ?, EmployeeImage = ? WHERE Id = ?",
                    ToDate(.DOB), .Gender, .BloodGroup, .FatherName, .MotherName, .SpouseName, .ContactNo, .AltCNumber, .EmergencyContact, .OffEmail, .PerEmail,
                    .PermanentAddress, .PresentAddress, .EmployeeImage, .EmployeeId)
            End With
        Catch ex As Exception
            ' Any database error gives 1.
            Status = 1
        End Try
    End Sub

    ''' <summary>The mail addresses of the department's heads.</summary>
    Public Sub GetDepartmentHeads(ByVal DepartmentId As Integer, ByRef ds As DataSet)
        ' NULL addresses are dropped too, since NULL <> '' is not true; an empty table means no
        ' head has an address.
        DatabaseOp.Fill(ds, "SELECT Employees.EMail AS Email FROM DepartmentHeads JOIN Employees ON Employees.Id = DepartmentHeads.EmployeeId " &
            "WHERE DepartmentHeads.DepartmentId = ? AND Employees.EMail <> ''", DepartmentId)
    End Sub

    Public Sub GetLeaveTypes(ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT LeaveTypeId, LeaveType FROM LeaveTypes ORDER BY LeaveType")
    End Sub

    ''' <summary>This year's allocation of the leave type (its yearly limit until one is set) and the approved days taken of it.</summary>
    Public Sub GetLeaveBalance(ByRef ds As DataSet, ByVal EmployeeId As String, ByVal LeaveTypeId As String)
        ' This year's allocation row wins, and without one IFNULL falls back to the type's
        ' YearlyLimit. Only approved leaves that start this year are summed, so a leave across the
        ' new year counts in the year it starts. Example: limit 12, no allocation row, approved
        ' leaves of 1.5 and 2 days give 12 and 3.5. EmployeeId is passed twice for its two
        ' markers, and an unknown leave type gives no row.
        DatabaseOp.Fill(ds, "SELECT IFNULL(a.LeavesAllocated, t.YearlyLimit) AS LeavesAllocated, (SELECT IFNULL(SUM(l.TotalLeave), 0) FROM EmployeeLeaves l " &
            "WHERE l.EmployeeId = ? AND l.LeaveTypeId = t.LeaveTypeId AND YEAR(l.FromDate) = YEAR(CURDATE()) AND l.Status = 'Approved') AS LeavesTaken FROM LeaveTypes t " &
            "LEFT JOIN EmployeeLeaveTypes a ON a.LeaveTypeId = t.LeaveTypeId AND a.EmployeeId = ? AND a.Year = YEAR(CURDATE()) WHERE t.LeaveTypeId = ?", EmployeeId, EmployeeId, LeaveTypeId)
    End Sub

    ''' <summary>Saves a leave application; result 1 when it overlaps one not rejected.</summary>
    Public Sub AddEmpLeaveEntry(ByVal Leave As EssEmployee, ByRef Result As Integer)
        ' Preset to 1 so the overlap return below reports 1.
        Result = 1
        Dim fromD = ToDate(Leave.FromDate), toD = ToDate(Leave.ToDate)
        ' Two ranges overlap when each starts on or before the other ends, so a leave ending on
        ' the day the new one starts counts. The new ToDate goes first because it is compared with
        ' FromDate. Applied and approved leaves both block; rejected ones do not.
        If CInt(DatabaseOp.Scalar("SELECT COUNT(*) FROM EmployeeLeaves WHERE EmployeeId = ? AND Status <> 'Rejected' AND FromDate <= ? AND ToDate >= ?",
            Leave.EmployeeId, toD, fromD)) > 0 Then Return
        ' Duration times the day count: 0.5 over 3 days stores 1.5. Text that is not a number
        ' makes CDbl throw, and the exception leaves this method with Result still 1.
        Dim days = CDbl(Leave.Duration) * CDbl(Leave.Totaldays)
        ' Run sets Result to 0 when the row is inserted, else 1.
        Result = Run("INSERT INTO EmployeeLeaves (EmployeeId, LeaveTypeId, FromDate, ToDate, LeaveValue, TotalLeave, Reason, Remark, Status) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)",
            Leave.EmployeeId, Leave.LeaveTypeId, fromD, toD, Leave.Leavevalue, days, Leave.Reason, Leave.Remarks, Leave.Status)
    End Sub

    Public Sub GetLeaveList(ByRef ds As DataSet, ByVal Filter As String)
        ' TotalLeave comes back as Duration, and TotalDays is the inclusive day count, so from and
        ' to on the same day give 1. The filter can test Employees, Companies and LeaveTypes
        ' columns, but not Departments.
        DatabaseOp.Fill(ds, "SELECT EmployeeLeaves.EmployeeLeaveId, Employees.Id, Employees.EmployeeId, Employees.EmployeeName, Employees.EMail, " &
            "EmployeeLeaves.LeaveTypeId, LeaveTypes.LeaveType, DATE_FORMAT(EmployeeLeaves.FromDate, '%Y-%m-%d') AS FromDate, " &
            "DATE_FORMAT(EmployeeLeaves.ToDate, '%Y-%m-%d') AS ToDate, EmployeeLeaves.TotalLeave AS Duration, DATEDIFF(EmployeeLeaves.ToDate, EmployeeLeaves.FromDate) + 1 AS TotalDays, " &
            "EmployeeLeaves.LeaveValue, EmployeeLeaves.Reason, EmployeeLeaves.Remark AS Remarks, EmployeeLeaves.Status, EmployeeLeaves.ApprovedBy FROM EmployeeLeaves " &
            "JOIN Employees ON Employees.Id = EmployeeLeaves.EmployeeId LEFT JOIN Companies ON Companies.CompanyId = Employees.CompanyId " &
            "LEFT JOIN LeaveTypes ON LeaveTypes.LeaveTypeId = EmployeeLeaves.LeaveTypeId" & Where(Filter) & " ORDER BY EmployeeLeaves.FromDate DESC")
    End Sub

    ''' <summary>Approves or rejects an applied leave, and counts the employee's leave taken of that year again.</summary>
    Public Sub UpdateEmployeeLeaves(ByVal Leave As EssEmployee, ByRef Result As Integer)
        ' Only rows still 'Applied' change, so deciding a leave twice gives 1 the second time. The
        ' approver's name is taken from Leave.EmployeeName.
        Result = Run("UPDATE EmployeeLeaves SET Status = ?, ApprovedBy = ?, ApprovedDate = CURDATE() WHERE EmployeeLeaveId = ? AND Status = 'Applied'", Leave.Status, Leave.EmployeeName, Leave.EmployeeLeaveId)
        If Result = 0 Then
            Dim ds As DataSet = Nothing
            ' Reads back the leave's employee and the year of its FromDate; this runs only after
            ' the update changed the row, so the row exists.
            DatabaseOp.Fill(ds, "SELECT EmployeeId, YEAR(FromDate) FROM EmployeeLeaves WHERE EmployeeLeaveId = ?", Leave.EmployeeLeaveId)
            Dim objEmployee As New EmployeeManagement
            ' Column 1, the year, is passed first and column 0, the employee's id, second.
            objEmployee.RecalculateLeaves(CInt(ds.Tables(0).Rows(0)(1)), CInt(ds.Tables(0).Rows(0)(0)))
        End If
    End Sub

    ''' <summary>Withdraws an applied leave.</summary>
    Public Sub DeleteEmployeeLeaves(ByVal Leave As EssEmployee, ByRef Result As Integer)
        ' Leaves already approved or rejected are kept and give 1.
        Result = Run("DELETE FROM EmployeeLeaves WHERE EmployeeLeaveId = ? AND Status = 'Applied'", Leave.EmployeeLeaveId)
    End Sub

    Public Sub AddODEntry(ByVal OD As EssEmployee, ByRef Result As Integer)
        ' The in and out times go through ToDate like the dates, so a bare time is stored on
        ' today's date; any unreadable value is stored as NULL.
        Result = Run("INSERT INTO EmployeeOnDutyRecords (EmployeeId, FromDate, ToDate, InTime, OutTime, Duration, Reason, Remark, Status) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)",
            OD.EmployeeId, ToDate(OD.FromDate), ToDate(OD.ToDate), ToDate(OD.Intime), ToDate(OD.OutTime), OD.Duration, OD.Reason, OD.Remarks, OD.Status)
    End Sub

    Public Sub GetODEntries(ByRef ds As DataSet, ByVal Filter As String)
        ' The record id comes back as EmployeeODEntryId, the name UpdateEmployeeODEntry and
        ' DeleteEmployeeODEntry read from EssEmployee. Times are formatted as hours and minutes,
        ' dropping their date part.
        DatabaseOp.Fill(ds, "SELECT EmployeeOnDutyRecords.EmployeeOnDutyRecordId AS EmployeeODEntryId, Employees.Id, Employees.EmployeeId, Employees.EmployeeName, Employees.EMail, " &
            "DATE_FORMAT(EmployeeOnDutyRecords.FromDate, '%Y-%m-%d') AS FromDate, DATE_FORMAT(EmployeeOnDutyRecords.ToDate, '%Y-%m-%d') AS ToDate, " &
            "DATE_FORMAT(EmployeeOnDutyRecords.InTime, '%H:%i') AS InTime, DATE_FORMAT(EmployeeOnDutyRecords.OutTime, '%H:%i') AS OutTime, " &
            "EmployeeOnDutyRecords.Duration, EmployeeOnDutyRecords.Reason, EmployeeOnDutyRecords.Remark AS Remarks, EmployeeOnDutyRecords.Status, " &
            "EmployeeOnDutyRecords.ApprovedBy FROM EmployeeOnDutyRecords JOIN Employees ON Employees.Id = EmployeeOnDutyRecords.EmployeeId " &
            "LEFT JOIN Companies ON Companies.CompanyId = Employees.CompanyId" & Where(Filter) & " ORDER BY EmployeeOnDutyRecords.FromDate DESC")
    End Sub

    ''' <summary>Approves or rejects an applied on-duty entry.</summary>
    Public Sub UpdateEmployeeODEntry(ByVal OD As EssEmployee, ByRef Result As Integer)
        ' As with leaves, only entries still 'Applied' change, and a second decision gives 1; no
        ' leave recount follows here.
        Result = Run("UPDATE EmployeeOnDutyRecords SET Status = ?, ApprovedBy = ?, ApprovedDate = CURDATE() WHERE EmployeeOnDutyRecordId = ? AND Status = 'Applied'", OD.Status, OD.EmployeeName, OD.EmployeeODEntryId)
    End Sub

    Public Sub DeleteEmployeeODEntry(ByVal OD As EssEmployee, ByRef Result As Integer)
        ' Entries already decided are kept and give 1.
        Result = Run("DELETE FROM EmployeeOnDutyRecords WHERE EmployeeOnDutyRecordId = ? AND Status = 'Applied'", OD.EmployeeODEntryId)
    End Sub

    ''' <summary>The days of the shift schedule with their shifts.</summary>
    Public Sub GetShiftList(ByRef ds As DataSet, ByVal Filter As String)
        ' Unlike the other lists this query does not join Companies, so the filter can test only
        ' Employees, EmployeeShifts and Shifts columns. The inner join leaves out days whose shift
        ' has no Shifts row.
        DatabaseOp.Fill(ds, "SELECT EmployeeShifts.AttendanceDate, Shifts.Shift, DATE_FORMAT(Shifts.BeginTime, '%H:%i') AS BeginTime, " &
            "DATE_FORMAT(Shifts.EndTime, '%H:%i') AS EndTime FROM EmployeeShifts JOIN Employees ON Employees.Id = EmployeeShifts.EmployeeId " &
            "JOIN Shifts ON Shifts.ShiftId = EmployeeShifts.ShiftId" & Where(Filter) & " ORDER BY EmployeeShifts.AttendanceDate")
    End Sub

    Public Sub GetAllShiftList(ByRef ds As DataSet, ByVal Filter As String)
        ' The filter applies to Shifts columns alone.
        DatabaseOp.Fill(ds, "SELECT ShiftId, Shift, DATE_FORMAT(BeginTime, '%H:%i') AS BeginTime, DATE_FORMAT(EndTime, '%H:%i') AS EndTime FROM Shifts" & Where(Filter) & " ORDER BY Shift")
    End Sub

    ''' <summary>Puts the employee on the shift for the day, in place of the day's shift before.</summary>
    Public Sub AddEmpshift(ByVal Shift As EssEmployee, ByRef Result As Integer)
        Try
            ' .Date drops the time, so the delete and the insert both work on the whole day. A
            ' failed delete is ignored and the insert is still tried. If the insert then fails,
            ' the day is left without a shift and Result is 1.
            DatabaseOp.Execute("DELETE FROM EmployeeShifts WHERE EmployeeId = ? AND AttendanceDate = ?", Shift.EmployeeId, Shift.AttendanceDate.Date)
        Catch ex As Exception
        End Try
        Result = Run("INSERT INTO EmployeeShifts (EmployeeId, AttendanceDate, ShiftId) VALUES (?, ?, ?)", Shift.EmployeeId, Shift.AttendanceDate.Date, Shift.ShiftId)
    End Sub

    Public Sub GetHolidayList(ByRef ds As DataSet, ByVal Filter As String)
        ' An empty group condition and no arguments list every holiday the filter allows.
        Holidays(ds, Filter, "")
    End Sub

    ''' <summary>The holidays of the employee's optional holiday groups.</summary>
    Public Sub GetOtherHolidayList(ByRef ds As DataSet, ByVal Filter As String, ByVal EmployeeId As Object)
        ' Both markers take EmployeeId. The UNION yields both optional group ids, and a NULL one
        ' matches nothing in IN.
        Holidays(ds, Filter, " AND Holidays.HolidayGroupId IN (SELECT OptionalHolidayGroupId1 FROM Employees WHERE Id = ? UNION SELECT OptionalHolidayGroupId2 FROM Employees WHERE Id = ?)",
            EmployeeId, EmployeeId)
    End Sub

    Private Shared Sub Holidays(ByRef ds As DataSet, ByVal Filter As String, ByVal Groups As String, ByVal ParamArray args() As Object)
        ' Groups follows the filter, and its ? markers take args in order. The ORDER BY names the
        ' column Holidays.HolidayDate, not the text alias, so rows sort by date rather than by the
        ' "%d-%b-%Y" text.
        DatabaseOp.Fill(ds, "SELECT Holidays.HolidayId, DATE_FORMAT(Holidays.HolidayDate, '%d-%b-%Y') AS HolidayDate, DAYNAME(Holidays.HolidayDate) AS HolidayDay, " &
            "Holidays.Holiday, HolidayGroups.HolidayGroupName FROM Holidays LEFT JOIN HolidayGroups ON HolidayGroups.HolidayGroupId = Holidays.HolidayGroupId" &
            Where(Filter) & Groups & " ORDER BY Holidays.HolidayDate", args)
    End Sub

    Public Sub GetAttLogs(ByRef ds As DataSet, ByVal Filter As String)
        ' Sorting on Attendance.AttendanceDate likewise uses the stored date, not the formatted
        ' alias.
        DatabaseOp.Fill(ds, "SELECT DATE_FORMAT(Attendance.AttendanceDate, '%d-%b-%Y') AS AttendanceDate, Employees.EmployeeId, Employees.EmployeeName, " &
            "DATE_FORMAT(Attendance.InTime, '%H:%i') AS InTime, DATE_FORMAT(Attendance.OutTime, '%H:%i') AS OutTime, Attendance.WorkDuration, Attendance.Status FROM Attendance JOIN Employees ON Employees.Id = Attendance.EmployeeId " &
            "LEFT JOIN Companies ON Companies.CompanyId = Employees.CompanyId" & Where(Filter) & " ORDER BY Attendance.AttendanceDate, Employees.EmployeeId")
    End Sub

    Public Sub GetPunchRecords(ByRef ds As DataSet, ByVal Filter As String)
        ' Punches are matched on the employee code (Employees.EmployeeId), not the internal Id. A
        ' UserId that matches no code is dropped by the inner join.
        DatabaseOp.Fill(ds, "SELECT DATE_FORMAT(DeviceLogs.LogDate, '%d-%b-%Y %H:%i:%s') AS LogDate, Employees.EmployeeId, Employees.EmployeeName, DeviceLogs.FunctionCode, " &
            "DeviceLogs.DeviceId FROM DeviceLogs JOIN Employees ON Employees.EmployeeId = DeviceLogs.UserId LEFT JOIN Companies ON Companies.CompanyId = Employees.CompanyId" &
            Where(Filter) & " ORDER BY DeviceLogs.LogDate")
    End Sub

    ''' <summary>The company's documents, the document id first.</summary>
    Public Sub GetCompanyDocuments(ByRef ds As DataSet, ByVal CompanyId As Integer)
        DatabaseOp.Fill(ds, "SELECT CompanyDocumentId, CompanyId, DocumentName, FileName FROM CompanyDocuments WHERE CompanyId = ? ORDER BY DocumentName", CompanyId)
    End Sub

    ''' <summary>The employee's payslips of the month, the document id first.</summary>
    Public Sub GetPayslipDocuments(ByRef ds As DataSet, ByVal Month As Date, ByVal EmployeeId As String)
        ' Only Month's year and month count; its day and time are ignored.
        DatabaseOp.Fill(ds, "SELECT EmployeePayslipId, EmployeeId, DocumentName, FileName FROM EmployeePayslips " &
            "WHERE EmployeeId = ? AND YEAR(DocumentDate) = ? AND MONTH(DocumentDate) = ?", EmployeeId, Month.Year, Month.Month)
    End Sub

    ''' <summary>Sends a mail through web.config's mail settings to the comma-separated addresses; returns "", or the error when ReturnError (else it throws).</summary>
    Public Shared Function Sendmail(ByVal ToAddress As String, ByVal Subject As String, ByVal Body As String, ByVal IsBodyHtml As Boolean,
                                    ByVal ReturnError As Boolean, ByVal EnableSsl As Boolean) As String
        ' Failures from bad addresses and from sending are both caught by this Try.
        Try
            Using msg As New MailMessage()
                ' To.Add accepts several comma-separated addresses in one string and throws on a
                ' malformed one.
                msg.To.Add(ToAddress)
                msg.Subject = Subject
                msg.Body = Body
                msg.IsBodyHtml = IsBodyHtml
                msg.BodyEncoding = System.Text.Encoding.UTF8
                ' With no host set here, SmtpClient takes its host, port and credentials from the
                ' mailSettings configuration.
                Dim objSmtp As New SmtpClient With {.EnableSsl = EnableSsl}
                objSmtp.Send(msg)
            End Using
            Return ""
        Catch ex As Exception When ReturnError
            Return ex.Message
        End Try
    End Function

End Class
