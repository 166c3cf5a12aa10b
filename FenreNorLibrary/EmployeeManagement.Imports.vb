''' <summary>Employees' imports and exports: files of official and personal details, the month's shift schedule and leave balances.</summary>
Partial Public Class EmployeeManagement

    ' The Employee fields an import writes, by column (the optional holiday groups' columns end in Id1/Id2).
    Private Shared ReadOnly ImportFields As String() = ("EmployeeName,EmployeeSex,BloodGroup,DepartmentId,DesignationId,EmploymentTypeId,EmployeeStatus,ShiftId,AttendanceRuleId," &
        "HolidayGroupId1,HolidayGroupId2,DOJ,DOC,DOR,DOB,EMail,FacilityCode,CardNumber,Password,AuthenticationMode,ESSLogin,ESSPassword,Fingerprint,NumberOfFingerprint," &
        "Face,FaceCount,ContactNumber,AlternateContactNumber,PersonalEMail,SpouseName,FatherName,MotherName,NumberOfMaleChildren,NumberOfFemaleChildren,PresentAddress," &
        "PermanentAddress,EmergencyContact,ModeOfTransport,HealthInsurance,PassportDetails,FoodPreference,NationalID,IncomeTax,BankAccount,DrivingLicense,Hobbies").Split(","c)

    ''' <summary>Adds the employee of Emp.EmployeeId (Result 1) or updates it (Result 2, Old* then the stored name, facility code and card).
    ''' A field the file left empty (Nothing, "" or 0) keeps the stored value; dates may come in any form the culture reads.</summary>
    Public Sub ImportEmployee(ByVal Emp As Employee, ByVal CompanyId As Integer, ByRef Result As Integer, ByVal SystemUserId As Object,
                              ByRef OldName As String, ByRef OldFacilityCode As String, ByRef OldCardNumber As String, ByVal FromDevice As Boolean)
        Dim ds As DataSet = Nothing
        DatabaseOp.Fill(ds, "SELECT Id, EmployeeName, FacilityCode, CardNumber FROM Employees WHERE EmployeeId = ?", Emp.EmployeeId)
        Dim Id As Integer
        If ds.Tables(0).Rows.Count = 0 Then
            Result = 1
            Id = DatabaseOp.Insert("INSERT INTO Employees (EmployeeId, CompanyId) VALUES (?, ?)", Emp.EmployeeId, CompanyId)
        Else
            Dim r As DataRow = ds.Tables(0).Rows(0)
            Result = 2
            Id = r("Id") : OldName = r("EmployeeName").ToString() : OldFacilityCode = r("FacilityCode").ToString() : OldCardNumber = r("CardNumber").ToString()
        End If
        Dim vals = ImportFields.Select(Function(f)
                                           Dim v = GetType(Employee).GetField(f).GetValue(Emp)
                                           If v Is Nothing OrElse "".Equals(v) OrElse 0.Equals(v) Then Return Nothing
                                           Return If(f Like "DO?", CDate(v).ToString("yyyy-MM-dd"), v)
                                       End Function).ToList()
        vals.Insert(0, CompanyId) : vals.Add(Id)
        DatabaseOp.Execute("UPDATE Employees SET CompanyId = COALESCE(NULLIF(?, 0), CompanyId), " &
            String.Join(", ", ImportFields.Select(Function(f) f.Replace("HolidayGroupId", "OptionalHolidayGroupId")).Select(Function(c) c & " = COALESCE(?, " & c & ")")) &
            " WHERE Id = ?", vals.ToArray())
        Audit(Id, SystemUserId, If(Result = 1, "Employee imported", "Employee updated by import"))
    End Sub

    ''' <summary>The employee of an employee id (code), as ImportEmployeesPersonal and ImportEmployeesLeaveBalance look it up.</summary>
    Public Sub GetEmployee(ByVal EmployeeCode As String, ByRef ds As DataSet, ByRef ErrorCode As Integer)
        GetEmployeeDetails(EmployeeCode, ds, ErrorCode)
    End Sub

    ''' <summary>A department's employees in the columns ImportEmployees reads, numbered in SL, dates as yyyy-MM-dd.</summary>
    Public Sub ExportEmployees(ByVal CompanyId As Integer, ByVal DepartmentId As Integer, ByVal s As String, ByRef ds As DataSet, ByRef ResultCode As Integer)
        DatabaseOp.Fill(ds, "SELECT ROW_NUMBER() OVER (ORDER BY EmployeeId) AS SL, EmployeeId, EmployeeName, DepartmentName, Designation, EmploymentType, FacilityCode, " &
            "CardNumber, Password, EmployeeStatus, DATE_FORMAT(DOJ, '%Y-%m-%d') AS DOJ, DATE_FORMAT(DOC, '%Y-%m-%d') AS DOC, DATE_FORMAT(DOR, '%Y-%m-%d') AS DOR, " &
            "DATE_FORMAT(DOB, '%Y-%m-%d') AS DOB, BloodGroup, SpouseName, HealthInsurance, DrivingLicense, FatherName, MotherName, EmployeeSex, ContactNumber, EMail, " &
            "PermanentAddress, PresentAddress, NationalID, EmergencyContact, BankAccount, IncomeTax FROM (" & EmployeeView & ") v WHERE CompanyId = ? AND DepartmentId = ? ORDER BY EmployeeId",
            CompanyId, DepartmentId)
        ResultCode = 0
    End Sub

    ''' <summary>The company's employees (DepartmentId 0: all departments) in the columns of Columns, which may also name OptionalHolidayGroup1/2 (the groups' names).</summary>
    Public Sub ExportEmployeesToExcel(ByVal CompanyId As Integer, ByVal DepartmentId As Integer, ByVal Columns As String, ByRef ds As DataSet, ByRef TotalRows As Integer)
        DatabaseOp.Fill(ds, "SELECT " & Columns & " FROM (SELECT v.*, h1.HolidayGroupName AS OptionalHolidayGroup1, h2.HolidayGroupName AS OptionalHolidayGroup2 FROM (" & EmployeeView & ") v " &
            "LEFT JOIN HolidayGroups h1 ON h1.HolidayGroupId = v.OptionalHolidayGroupId1 LEFT JOIN HolidayGroups h2 ON h2.HolidayGroupId = v.OptionalHolidayGroupId2) x " &
            "WHERE CompanyId = ? AND (? = 0 OR DepartmentId = ?) ORDER BY EmployeeId", CompanyId, DepartmentId, DepartmentId)
        TotalRows = ds.Tables(0).Rows.Count
    End Sub

    ''' <summary>Each employee (company and department 0: all) with the shifts scheduled in MonthEnd's month: EmployeeId1 (the code), AttendanceDate and ShiftCode, empty when none.</summary>
    Public Sub GetEmployeeShiftToExport(ByRef ds As DataSet, ByVal MonthEnd As Date, ByVal CompanyId As Integer, ByVal DepartmentId As Integer)
        DatabaseOp.Fill(ds, "SELECT e.EmployeeId AS EmployeeId1, es.AttendanceDate, s.ShiftCode FROM Employees e " &
            "LEFT JOIN EmployeeShifts es ON es.EmployeeId = e.Id AND es.AttendanceDate BETWEEN ? AND ? LEFT JOIN Shifts s ON s.ShiftId = es.ShiftId " &
            "WHERE (? = 0 OR e.CompanyId = ?) AND (? = 0 OR e.DepartmentId = ?) ORDER BY e.EmployeeId, es.AttendanceDate",
            New Date(MonthEnd.Year, MonthEnd.Month, 1), MonthEnd, CompanyId, CompanyId, DepartmentId, DepartmentId)
    End Sub

    ''' <summary>Balance: the leaves allocated to the employee (internal Id) of the type in the year, -1 when none are.</summary>
    Public Sub GetEmployeeLeaveLimitByLeaveTypeID(ByVal Id As Integer, ByVal LeaveTypeId As Integer, ByVal Year As String, ByRef ErrorText As String, ByRef Balance As Double)
        Balance = CDbl(If(DatabaseOp.Scalar("SELECT LeavesAllocated FROM EmployeeLeaveTypes WHERE EmployeeId = ? AND LeaveTypeId = ? AND Year = ?", Id, LeaveTypeId, Year), -1))
    End Sub

    ''' <summary>Allocates Balance leaves of each type to each employee (internal Ids) in the year.</summary>
    Public Sub UpdateActualLeavesByEmployeeIdAndYear(ByVal Ids As ArrayList, ByVal LeaveTypeIds As ArrayList, ByVal Year As String, ByVal Balance As Double, ByRef ErrorCode As Integer)
        For Each id In Ids
            For Each t In LeaveTypeIds
                DatabaseOp.Execute("INSERT INTO EmployeeLeaveTypes (EmployeeId, Year, LeaveTypeId, LeavesAllocated) VALUES (?, ?, ?, ?) ON DUPLICATE KEY UPDATE LeavesAllocated = VALUES(LeavesAllocated)",
                                   id, Year, t, Balance)
            Next
        Next
        ErrorCode = 0
    End Sub

End Class
