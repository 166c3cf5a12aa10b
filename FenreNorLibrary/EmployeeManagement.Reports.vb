''' <summary>The leave and on-duty record reports of GenerateReport.</summary>
Partial Public Class EmployeeManagement

    ''' <summary>Leave records meeting FromDate..ToDate, as ReportRecords picks them.</summary>
    Public Sub GetEmployeeLeaves(ByRef ds As DataSet, ByVal FromDate As Date, ByVal ToDate As Date, ByVal CompanyId As Integer, ByVal DepartmentFilter As String,
            ByVal EmployeeId As String, ByVal EmployeeIdExact As Integer, ByVal EmployeeName As String, ByVal EmployeeNameExact As Integer)
        ReportRecords(ds, "t.LeaveType FROM EmployeeLeaves r JOIN LeaveTypes t ON t.LeaveTypeId = r.LeaveTypeId", FromDate, ToDate, CompanyId, DepartmentFilter,
            EmployeeId, EmployeeIdExact, EmployeeName, EmployeeNameExact)
    End Sub

    ''' <summary>On-duty records meeting FromDate..ToDate, as ReportRecords picks them.</summary>
    Public Sub GetEmployeeOnDuty(ByRef ds As DataSet, ByVal FromDate As Date, ByVal ToDate As Date, ByVal CompanyId As Integer, ByVal DepartmentFilter As String,
            ByVal EmployeeId As String, ByVal EmployeeIdExact As Integer, ByVal EmployeeName As String, ByVal EmployeeNameExact As Integer)
        ReportRecords(ds, "r.InTime, r.OutTime FROM EmployeeOnDutyRecords r", FromDate, ToDate, CompanyId, DepartmentFilter,
            EmployeeId, EmployeeIdExact, EmployeeName, EmployeeNameExact)
    End Sub

    ''' <summary>The records (r, with the columns and tables of source) of the company's employees in DepartmentFilter ("(3,7,0)", "" for all) whose code
    ''' and name match (exactly when 1), with the employee's code, name, department and its grade.</summary>
    Private Shared Sub ReportRecords(ByRef ds As DataSet, ByVal source As String, ByVal FromDate As Date, ByVal ToDate As Date, ByVal CompanyId As Integer,
            ByVal DepartmentFilter As String, ByVal EmployeeId As String, ByVal EmployeeIdExact As Integer, ByVal EmployeeName As String, ByVal EmployeeNameExact As Integer)
        Dim sql = "SELECT e.EmployeeId, e.EmployeeName, IFNULL(d.DepartmentName, '') AS DepartmentName, IFNULL(d.Grade, '') AS Grade, r.FromDate, r.ToDate, r.Reason, " &
            "r.Remark, r.Status, r.ApprovedBy, r.ApprovedDate, " & source & " JOIN Employees e ON e.Id = r.EmployeeId LEFT JOIN Departments d ON d.DepartmentId = e.DepartmentId " &
            "WHERE r.FromDate <= ? AND r.ToDate >= ? AND e.CompanyId = ? AND (? = '' OR e.EmployeeId " & If(EmployeeIdExact = 1, "= ?", "LIKE CONCAT('%', ?, '%')") & ") " &
            "AND (? = '' OR e.EmployeeName " & If(EmployeeNameExact = 1, "= ?", "LIKE CONCAT('%', ?, '%')") & ")"
        If DepartmentFilter <> "" Then sql &= " AND e.DepartmentId IN " & DepartmentFilter
        DatabaseOp.Fill(ds, sql & " ORDER BY e.EmployeeId, r.FromDate", ToDate.Date, FromDate.Date, CompanyId, EmployeeId, EmployeeId, EmployeeName, EmployeeName)
    End Sub

End Class
