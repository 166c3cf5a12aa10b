''' <summary>Employees: their official and personal details, list, documents, payslips and audit log.</summary>
Partial Public Class EmployeeManagement

    ' Every employee column the list pages may name, with the names of their company, department, designation, employment type, shift and rule.
    Private Const EmployeeView As String = "SELECT e.*, c.CompanyName, d.DepartmentName, g.Designation, t.EmploymentType, s.Shift, r.AttendanceRule FROM Employees e " &
        "LEFT JOIN Companies c ON c.CompanyId = e.CompanyId LEFT JOIN Departments d ON d.DepartmentId = e.DepartmentId " &
        "LEFT JOIN Designations g ON g.DesignationId = e.DesignationId LEFT JOIN EmploymentTypes t ON t.EmploymentTypeId = e.EmploymentTypeId " &
        "LEFT JOIN Shifts s ON s.ShiftId = e.ShiftId LEFT JOIN AttendanceRules r ON r.AttendanceRuleId = e.AttendanceRuleId"

    ' The company of a department, for the employee's CompanyId.
    Private Const CompanyOfDepartment As String = "IFNULL((SELECT CompanyId FROM Departments WHERE DepartmentId = ?), 0)"

    ''' <summary>Writes a line of the employee's audit log (Id is the employee's internal Id).</summary>
    Friend Shared Sub Audit(ByVal Id As Integer, ByVal SystemUserId As Object, ByVal Action As String)
        ' NOW() takes the database server's clock. Adding an employee, editing details and saving
        ' or deleting documents and payslips all log through here.
        DatabaseOp.Execute("INSERT INTO EmployeeAuditLogs (EmployeeId, LogDate, SystemUserId, Action) VALUES (?, NOW(), ?, ?)", Id, SystemUserId, Action)
    End Sub

    ''' <summary>Adds the employee; DuplicateId 1 when the employee id is taken.</summary>
    Public Sub AddEmployee(ByVal Emp As Employee, ByRef Id As Integer, ByRef DuplicateId As Integer, ByVal SystemUserId As Object)
        ' Reset first so a caller's stale value can't survive. Id is left unchanged when the code
        ' is taken.
        DuplicateId = 0
        ' Codes are compared exactly. A taken code returns before any write and before the audit
        ' line.
        If DatabaseOp.Scalar("SELECT COUNT(*) FROM Employees WHERE EmployeeId = ?", Emp.EmployeeId) > 0 Then DuplicateId = 1 : Return
        ' CompanyId is derived from the department through CompanyOfDepartment, and is 0 when the
        ' department has no row. DepartmentId is therefore passed twice: once for that subquery
        ' and once for its own column. A null DOR is stored as 3000-01-01 and a null DOB as
        ' 1900-01-01.
        Id = DatabaseOp.Insert("INSERT INTO Employees (EmployeeId, EmployeeName, EmployeeSex, CompanyId, DepartmentId, DesignationId, EmploymentTypeId, " &
            "DOJ, DOC, DOR, DOB, EmployeeStatus, AuthenticationMode, RecordStatus) VALUES (?, ?, ?, " & CompanyOfDepartment & ", ?, ?, ?, ?, ?, " &
            "IFNULL(?, '3000-01-01'), IFNULL(?, '1900-01-01'), ?, ?, ?)", Emp.EmployeeId, Emp.EmployeeName, Emp.EmployeeSex, Emp.DepartmentId, Emp.DepartmentId,
            Emp.DesignationId, Emp.EmploymentTypeId, Emp.DOJ, Emp.DOC, Emp.DOR, Emp.DOB, Emp.EmployeeStatus, Emp.AuthenticationMode, Emp.RecordStatus)
        ' Logs against the new internal Id.
        Audit(Id, SystemUserId, "Employee added")
    End Sub

    ''' <summary>One page of the employees that pass the filters (0 or "" = any; EmployeeId "'E'" &amp; code = exactly that code, else a part of it), with the columns Columns names.</summary>
    Public Sub GetEmployeesList(ByRef ds As DataSet, ByVal CompanyId As Integer, ByVal DepartmentId As Integer, ByVal DesignationId As Integer,
            ByVal EmploymentTypeId As Integer, ByVal EmployeeId As String, ByVal EmployeeName As String, ByVal Status As String, ByVal PageSize As Integer,
            ByVal PageNumber As Integer, ByRef TotalRecords As Integer, ByVal SystemUserId As Object, ByVal Columns As String)
        Dim cond As New List(Of String), args As New List(Of Object)
        ' Adds a condition and its value together, so each ? stays paired with its argument
        ' whatever filters are left out.
        Dim add = Sub(c As String, v As Object)
                      cond.Add(c) : args.Add(v)
                  End Sub
        If CompanyId <> 0 Then add("CompanyId = ?", CompanyId)
        If DepartmentId <> 0 Then add("DepartmentId = ?", DepartmentId)
        If DesignationId <> 0 Then add("DesignationId = ?", DesignationId)
        If EmploymentTypeId <> 0 Then add("EmploymentTypeId = ?", EmploymentTypeId)
        ' The "'E'" prefix means an exact match on the code after those three characters. For
        ' example, "'E'A12" matches A12 only.
        If EmployeeId.StartsWith("'E'") Then
            add("EmployeeId = ?", EmployeeId.Substring(3))
        ElseIf EmployeeId <> "" Then
            add("EmployeeId LIKE ?", "%" & EmployeeId & "%")
        End If
        If EmployeeName <> "" Then add("EmployeeName LIKE ?", "%" & EmployeeName & "%")
        ' "" and "All" both mean any status.
        If Status <> "" AndAlso Status <> "All" Then add("EmployeeStatus = ?", Status)
        ' The derived table lets the filters and Columns name the joined names as well as the
        ' employee's own columns. With no filters there is no WHERE at all.
        Dim from = " FROM (" & EmployeeView & ") v" & If(cond.Count = 0, "", " WHERE " & String.Join(" AND ", cond))
        ' Counts every matching employee, not only this page.
        TotalRecords = CInt(DatabaseOp.Scalar("SELECT COUNT(*)" & from, args.ToArray()))
        ' Columns is pasted into the SQL. Paging works as in FillRecords: PageSize 10 and
        ' PageNumber 0 or 1 both give OFFSET 0.
        DatabaseOp.Fill(ds, "SELECT " & Columns & from & " ORDER BY EmployeeId LIMIT " & PageSize & " OFFSET " & (Math.Max(PageNumber, 1) - 1) * PageSize, args.ToArray())
    End Sub

    ''' <summary>All the employee's columns by internal Id; ErrorCode 1 when there is no such employee.</summary>
    Public Sub GetEmployeeDetails(ByVal Id As Integer, ByRef ds As DataSet, ByRef ErrorCode As Integer)
        ' Reset so that Tables(0), read below, is this query's result and not a table the caller
        ' passed in.
        ds = Nothing
        DatabaseOp.Fill(ds, "SELECT * FROM Employees WHERE Id = ?", Id)
        ' 1 when the Id has no row.
        ErrorCode = If(ds.Tables(0).Rows.Count = 0, 1, 0)
    End Sub

    Public Sub GetEmployee(ByVal Id As Integer, ByRef ds As DataSet, ByRef ErrorCode As Integer)
        ' Same result as GetEmployeeDetails.
        GetEmployeeDetails(Id, ds, ErrorCode)
    End Sub

    ''' <summary>Saves the official details; ErrorNum 1 when another employee has the employee id.</summary>
    Public Sub EditEmployeeBasicDetails(ByVal Emp As Employee, ByRef ErrorNum As Integer, ByVal SystemUserId As Object, ByVal WithBiometrics As Boolean)
        ErrorNum = 0
        ' The employee's own row is excluded, so keeping the same code is not a clash. On a clash
        ' nothing is written or audited.
        If DatabaseOp.Scalar("SELECT COUNT(*) FROM Employees WHERE EmployeeId = ? AND Id <> ?", Emp.EmployeeId, Emp.Id) > 0 Then ErrorNum = 1 : Return
        ' CompanyId again follows the department, so DepartmentId is passed twice. Every listed
        ' column is overwritten from Emp, password and biometric data included. Unlike
        ' AddEmployee, DOJ, DOC and DOR are stored as given, with no IFNULL defaults. DOB is left
        ' to the personal details edit.
        DatabaseOp.Execute("UPDATE Employees SET EmployeeId = ?, EmployeeName = ?, EmployeeSex = ?, BloodGroup = ?, CompanyId = " & CompanyOfDepartment & ", " &
            "DepartmentId = ?, DesignationId = ?, EmploymentTypeId = ?, EmployeeStatus = ?, ShiftId = ?, AttendanceRuleId = ?, ShiftRosterId = ?, " &
            "OptionalHolidayGroupId1 = ?, OptionalHolidayGroupId2 = ?, EMail = ?, Password = ?, FacilityCode = ?, CardNumber = ?, AuthenticationMode = ?, " &
            "ESSLogin = ?, ESSPassword = ?, ESSRole = ?, DOJ = ?, DOC = ?, DOR = ?, EmployeeImage = ?, Fingerprint = ?, NumberOfFingerprint = ?, Face = ?, FaceCount = ? WHERE Id = ?",
            Emp.EmployeeId, Emp.EmployeeName, Emp.EmployeeSex, Emp.BloodGroup, Emp.DepartmentId, Emp.DepartmentId, Emp.DesignationId, Emp.EmploymentTypeId,
            Emp.EmployeeStatus, Emp.ShiftId, Emp.AttendanceRuleId, Emp.ShiftRosterId, Emp.HolidayGroupId1, Emp.HolidayGroupId2, Emp.EMail, Emp.Password,
            Emp.FacilityCode, Emp.CardNumber, Emp.AuthenticationMode, Emp.ESSLogin, Emp.ESSPassword, Emp.ESSRole, Emp.DOJ, Emp.DOC, Emp.DOR,
            Emp.EmployeeImage, Emp.Fingerprint, Emp.NumberOfFingerprint, Emp.Face, Emp.FaceCount, Emp.Id)
        Audit(Emp.Id, SystemUserId, "Official details edited")
    End Sub

    Public Sub EditEmployeePersonalDetails(ByVal Emp As Employee, ByRef Result As Integer, ByVal SystemUserId As Object)
        ' Every listed personal column is overwritten from Emp, with no existence or duplicate
        ' check.
        DatabaseOp.Execute("UPDATE Employees SET ContactNumber = ?, AlternateContactNumber = ?, PersonalEMail = ?, SpouseName = ?, FatherName = ?, MotherName = ?, " &
            "DOB = ?, NumberOfMaleChildren = ?, NumberOfFemaleChildren = ?, PresentAddress = ?, PermanentAddress = ?, EmergencyContact = ?, ModeOfTransport = ?, " &
            "HealthInsurance = ?, PassportDetails = ?, FoodPreference = ?, NationalID = ?, IncomeTax = ?, BankAccount = ?, DrivingLicense = ?, Hobbies = ? WHERE Id = ?",
            Emp.ContactNumber, Emp.AlternateContactNumber, Emp.PersonalEMail, Emp.SpouseName, Emp.FatherName, Emp.MotherName, Emp.DOB, Emp.NumberOfMaleChildren,
            Emp.NumberOfFemaleChildren, Emp.PresentAddress, Emp.PermanentAddress, Emp.EmergencyContact, Emp.ModeOfTransport, Emp.HealthInsurance,
            Emp.PassportDetails, Emp.FoodPreference, Emp.NationalID, Emp.IncomeTax, Emp.BankAccount, Emp.DrivingLicense, Emp.Hobbies, Emp.Id)
        ' Result is always 0.
        Result = 0
        Audit(Emp.Id, SystemUserId, "Personal details edited")
    End Sub

    ''' <summary>Deletes the employees of these employee ids, with their documents, payslips, audit log and department headships.</summary>
    Public Sub DeleteEmployees(ByVal EmployeeIds As ArrayList)
        ' Each entry is an employee code, not an internal Id.
        For Each code As String In EmployeeIds
            Dim id = DatabaseOp.Scalar("SELECT Id FROM Employees WHERE EmployeeId = ?", code)
            ' A code with no employee is skipped.
            If id Is Nothing Then Continue For
            ' The dependent rows are keyed by the internal Id and removed before the employee row.
            ' No audit line is written, since the audit log itself is among them.
            For Each t In {"EmployeeDocuments", "EmployeePayslips", "EmployeeAuditLogs", "DepartmentHeads"}
                DatabaseOp.Execute("DELETE FROM " & t & " WHERE EmployeeId = ?", id)
            Next
            DatabaseOp.Execute("DELETE FROM Employees WHERE Id = ?", id)
        Next
    End Sub

    Public Sub GetEmployeeAuditLogs(ByVal EmployeeId As Integer, ByRef ds As DataSet)
        ' Newest entries come first, by AuditLogId. The LEFT JOIN keeps entries whose system user
        ' has no row, with a null UserName.
        DatabaseOp.Fill(ds, "SELECT a.LogDate, u.UserName, a.Action FROM EmployeeAuditLogs a LEFT JOIN SystemUsers u ON u.SystemUserId = a.SystemUserId " &
            "WHERE a.EmployeeId = ? ORDER BY a.AuditLogId DESC", EmployeeId)
    End Sub

    ' Documents and payslips are rows of EmployeeDocuments and EmployeePayslips, keyed EmployeeDocumentId and EmployeePayslipId: Kind is "EmployeeDocument" or "EmployeePayslip".
    Private Shared Sub SaveFile(ByVal Kind As String, ByVal Name As String, ByVal FileName As String, ByVal DocumentDate As Date, ByVal Content As Byte(),
            ByVal Description As String, ByVal EmployeeId As Integer, ByRef Id As Integer, ByVal SystemUserId As Object)
        ' The first six values fill the INSERT. All seven fill the UPDATE, with Id last for its
        ' WHERE.
        Dim args = New Object() {Name, FileName, DocumentDate, Content, Description, EmployeeId, Id}
        If Id = 0 Then
            ' The table name is Kind plus "s" and the key is Kind plus "Id". For example,
            ' "EmployeeDocument" gives EmployeeDocuments and EmployeeDocumentId.
            Id = DatabaseOp.Insert("INSERT INTO " & Kind & "s (DocumentName, FileName, DocumentDate, DocumentImage, Description, EmployeeId) VALUES (?, ?, ?, ?, ?, ?)", args.Take(6).ToArray())
        Else
            ' EmployeeId is rewritten too, so an edit may move the file to another employee.
            DatabaseOp.Execute("UPDATE " & Kind & "s SET DocumentName = ?, FileName = ?, DocumentDate = ?, DocumentImage = ?, Description = ?, EmployeeId = ? WHERE " & Kind & "Id = ?", args)
        End If
        ' Substring(8) drops the first eight characters, "Employee". "EmployeeDocument" and the
        ' name "Passport" then log "Document Passport saved".
        Audit(EmployeeId, SystemUserId, Kind.Substring(8) & " " & Name & " saved")
    End Sub

    Private Shared Sub DeleteFile(ByVal Kind As String, ByVal Id As Integer, ByVal SystemUserId As Object)
        Dim ds As DataSet = Nothing
        ' Owner and name are read before deleting so the audit line can name them.
        DatabaseOp.Fill(ds, "SELECT EmployeeId, DocumentName FROM " & Kind & "s WHERE " & Kind & "Id = ?", Id)
        ' An Id with no row returns without deleting or auditing.
        If ds.Tables(0).Rows.Count = 0 Then Return
        DatabaseOp.Execute("DELETE FROM " & Kind & "s WHERE " & Kind & "Id = ?", Id)
        Audit(ds.Tables(0).Rows(0)("EmployeeId"), SystemUserId, Kind.Substring(8) & " " & ds.Tables(0).Rows(0)("DocumentName") & " deleted")
    End Sub

    Public Sub GetEmployeeDocumentList(ByRef ds As DataSet, ByVal EmployeeId As Integer)
        ' The file content column is left out of the list, and rows are ordered by DocumentDate.
        DatabaseOp.Fill(ds, "SELECT EmployeeDocumentId, EmployeeId, DocumentName, DocumentDate, FileName, Description FROM EmployeeDocuments WHERE EmployeeId = ? ORDER BY DocumentDate", EmployeeId)
    End Sub

    Public Sub GetEmployeeDocumentDetails(ByRef ds As DataSet, ByVal Id As Integer)
        DatabaseOp.Fill(ds, "SELECT * FROM EmployeeDocuments WHERE EmployeeDocumentId = ?", Id)
    End Sub

    ''' <summary>Adds the document when Id is 0 (Id becomes the new one's), else saves it over document Id.</summary>
    Public Sub AddEditEmployeeDocument(ByVal Name As String, ByVal FileName As String, ByVal DocumentDate As Date, ByVal Content As Byte(), ByVal Description As String,
            ByVal EmployeeId As Integer, ByRef Id As Integer, ByVal SystemUserId As Object)
        ' Kind selects EmployeeDocuments and its key for SaveFile and its audit text.
        SaveFile("EmployeeDocument", Name, FileName, DocumentDate, Content, Description, EmployeeId, Id, SystemUserId)
    End Sub

    Public Sub DeleteEmployeeDocument(ByVal Id As Integer, ByVal SystemUserId As Object)
        DeleteFile("EmployeeDocument", Id, SystemUserId)
    End Sub

    ''' <summary>The employee's payslips of that year.</summary>
    Public Sub GetEmployeePayslipsList(ByRef ds As DataSet, ByVal EmployeeId As Integer, ByVal Year As String)
        ' Filtered on the year part of DocumentDate. CInt throws on a Year that is not a number.
        DatabaseOp.Fill(ds, "SELECT EmployeePayslipId, EmployeeId, DocumentName, DocumentDate, FileName, Description FROM EmployeePayslips " &
            "WHERE EmployeeId = ? AND YEAR(DocumentDate) = ? ORDER BY DocumentDate", EmployeeId, CInt(Year))
    End Sub

    Public Sub GetEmployeePayslipDocumentDetails(ByRef ds As DataSet, ByVal Id As Integer)
        DatabaseOp.Fill(ds, "SELECT * FROM EmployeePayslips WHERE EmployeePayslipId = ?", Id)
    End Sub

    ''' <summary>The payslip of the month whose first day is PayslipDate.</summary>
    Public Sub GetEmployeePayslip(ByRef ds As DataSet, ByVal PayslipDate As Date, ByVal EmployeeId As Integer)
        ' DocumentDate must equal PayslipDate exactly, so the caller passes the same date the
        ' payslip was stored with.
        DatabaseOp.Fill(ds, "SELECT * FROM EmployeePayslips WHERE EmployeeId = ? AND DocumentDate = ?", EmployeeId, PayslipDate)
    End Sub

    ''' <summary>As AddEditEmployeeDocument, for the payslip of the month DocumentDate starts; OutValue 1, and nothing saved, when the employee has another payslip for it.</summary>
    Public Sub AddEditEmployeePayslipDocument(ByVal Name As String, ByVal FileName As String, ByVal DocumentDate As Date, ByVal Content As Byte(), ByVal Description As String,
            ByVal EmployeeId As Integer, ByRef Id As Integer, ByVal SystemUserId As Integer, ByRef OutValue As Integer)
        ' The payslip being edited is excluded by its own Id. A new one passes 0. The dates must
        ' match exactly to count as the same month.
        OutValue = If(DatabaseOp.Scalar("SELECT COUNT(*) FROM EmployeePayslips WHERE EmployeeId = ? AND DocumentDate = ? AND EmployeePayslipId <> ?", EmployeeId, DocumentDate, Id) > 0, 1, 0)
        ' On an add, Id becomes the new payslip's.
        If OutValue = 0 Then SaveFile("EmployeePayslip", Name, FileName, DocumentDate, Content, Description, EmployeeId, Id, SystemUserId)
    End Sub

    ''' <summary>Stores the payslip of the month PayslipDate starts, over the one the employee has for that month.</summary>
    Public Sub UploadEmployeePayslip(ByVal Name As String, ByVal FileName As String, ByVal PayslipDate As Date, ByVal Content As Byte(), ByVal Description As String,
            ByVal EmployeeId As Integer, ByVal SystemUserId As Integer)
        ' When the employee has no payslip on that date, If turns Nothing into 0 and SaveFile
        ' inserts. Otherwise the existing payslip is overwritten.
        Dim id = CInt(If(DatabaseOp.Scalar("SELECT EmployeePayslipId FROM EmployeePayslips WHERE EmployeeId = ? AND DocumentDate = ?", EmployeeId, PayslipDate), 0))
        ' The local id is the one SaveFile sets, so a newly inserted payslip's id is not returned
        ' to the caller.
        SaveFile("EmployeePayslip", Name, FileName, PayslipDate, Content, Description, EmployeeId, id, SystemUserId)
    End Sub

    Public Sub DeleteEmployeePayslipDocument(ByVal Id As Integer, ByVal SystemUserId As Integer)
        ' Removes the payslip and logs "Payslip <name> deleted" for its owner.
        DeleteFile("EmployeePayslip", Id, SystemUserId)
    End Sub

End Class
