''' <summary>Department heads: employees (by internal Id) who head a department.</summary>
Partial Public Class Masters

    ''' <summary>EmployeeId (the internal Id), EmployeeCode and EmployeeName of the department's heads.</summary>
    Public Sub GetDepartmentHeads(ByVal DepartmentId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT h.EmployeeId, e.EmployeeId AS EmployeeCode, e.EmployeeName FROM DepartmentHeads h JOIN Employees e ON e.Id = h.EmployeeId " &
            "WHERE h.DepartmentId = ? ORDER BY e.EmployeeId", DepartmentId)
    End Sub

    Public Sub AddEditDepartmentHeads(ByVal DepartmentId As String, ByVal EmployeeId As String)
        DatabaseOp.Execute("INSERT IGNORE INTO DepartmentHeads (DepartmentId, EmployeeId) VALUES (?, ?)", CInt(DepartmentId), CInt(EmployeeId))
    End Sub

    Public Sub DeleteDepartmentHeads(ByVal DepartmentId As String, ByVal EmployeeId As Integer)
        DatabaseOp.Execute("DELETE FROM DepartmentHeads WHERE DepartmentId = ? AND EmployeeId = ?", CInt(DepartmentId), EmployeeId)
    End Sub

End Class
