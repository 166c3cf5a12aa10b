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
        DatabaseOp.Execute("INSERT INTO EmployeeAuditLogs (EmployeeId, LogDate, SystemUserId, Action) VALUES (?, NOW(), ?, ?)", Id, SystemUserId, Action)
    End Sub

    ''' <summary>Adds the employee; DuplicateId 1 when the employee id is taken.</summary>
    Public Sub AddEmployee(ByVal Emp As Employee, ByRef Id As Integer, ByRef DuplicateId As Integer, ByVal SystemUserId As Object)
        DuplicateId = 0
        If DatabaseOp.Scalar("SELECT COUNT(*) FROM Employees WHERE EmployeeId = ?", Emp.EmployeeId) > 0 Then DuplicateId = 1 : Return
        Id = DatabaseOp.Insert("INSERT INTO Employees (EmployeeId, EmployeeName, EmployeeSex, CompanyId, DepartmentId, DesignationId, EmploymentTypeId, " &
            "DOJ, DOC, DOR, DOB, EmployeeStatus, AuthenticationMode, RecordStatus) VALUES (?, ?, ?, " & CompanyOfDepartment & ", ?, ?, ?, ?, ?, " &
            "IFNULL(?, '3000-01-01'), IFNULL(?, '1900-01-01'), ?, ?, ?)", Emp.EmployeeId, Emp.EmployeeName, Emp.EmployeeSex, Emp.DepartmentId, Emp.DepartmentId,
            Emp.DesignationId, Emp.EmploymentTypeId, Emp.DOJ, Emp.DOC, Emp.DOR, Emp.DOB, Emp.EmployeeStatus, Emp.AuthenticationMode, Emp.RecordStatus)
        Audit(Id, SystemUserId, "Employee added")
    End Sub

    ''' <summary>One page of the employees that pass the filters (0 or "" = any; a code starting 'E' is an exact match), with the columns Columns names.</summary>
    Public Sub GetEmployeesList(ByRef ds As DataSet, ByVal CompanyId As Integer, ByVal DepartmentId As Integer, ByVal DesignationId As Integer,
            ByVal EmploymentTypeId As Integer, ByVal EmployeeId As String, ByVal EmployeeName As String, ByVal Status As String, ByVal PageSize As Integer,
            ByVal PageNumber As Integer, ByRef TotalRecords As Integer, ByVal SystemUserId As Object, ByVal Columns As String)
        Dim cond As New List(Of String), args As New List(Of Object)
        Dim add = Sub(c As String, v As Object)
                      cond.Add(c) : args.Add(v)
                  End Sub
        If CompanyId <> 0 Then add("CompanyId = ?", CompanyId)
        If DepartmentId <> 0 Then add("DepartmentId = ?", DepartmentId)
        If DesignationId <> 0 Then add("DesignationId = ?", DesignationId)
        If EmploymentTypeId <> 0 Then add("EmploymentTypeId = ?", EmploymentTypeId)
        If EmployeeId.StartsWith("'E'") Then
            add("EmployeeId = ?", EmployeeId.Substring(3))
        ElseIf EmployeeId <> "" Then
            add("EmployeeId LIKE ?", "%" & EmployeeId & "%")
        End If
        If EmployeeName <> "" Then add("EmployeeName LIKE ?", "%" & EmployeeName & "%")
        If Status <> "" AndAlso Status <> "All" Then add("EmployeeStatus = ?", Status)
        Dim from = " FROM (" & EmployeeView & ") v" & If(cond.Count = 0, "", " WHERE " & String.Join(" AND ", cond))
        TotalRecords = CInt(DatabaseOp.Scalar("SELECT COUNT(*)" & from, args.ToArray()))
        DatabaseOp.Fill(ds, "SELECT " & Columns & from & " ORDER BY EmployeeId LIMIT " & PageSize & " OFFSET " & (Math.Max(PageNumber, 1) - 1) * PageSize, args.ToArray())
    End Sub

    ''' <summary>All the employee's columns by internal Id; ErrorCode 1 when there is no such employee.</summary>
    Public Sub GetEmployeeDetails(ByVal Id As Integer, ByRef ds As DataSet, ByRef ErrorCode As Integer)
        ds = Nothing
        DatabaseOp.Fill(ds, "SELECT * FROM Employees WHERE Id = ?", Id)
        ErrorCode = If(ds.Tables(0).Rows.Count = 0, 1, 0)
    End Sub

    Public Sub GetEmployee(ByVal Id As Integer, ByRef ds As DataSet, ByRef ErrorCode As Integer)
        GetEmployeeDetails(Id, ds, ErrorCode)
    End Sub

End Class
