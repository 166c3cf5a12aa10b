Partial Public Class EmployeeManagement

    ''' <summary>All the employee's columns by employee code, as a terminal knows the user; ErrorCode 1 when there is no such employee.</summary>
    Public Sub GetEmployeeDetails(ByVal EmployeeCode As String, ByRef ds As DataSet, ByRef ErrorCode As Integer)
        ds = Nothing
        DatabaseOp.Fill(ds, "SELECT * FROM Employees WHERE EmployeeId = ?", EmployeeCode)
        ErrorCode = If(ds.Tables(0).Rows.Count = 0, 1, 0)
    End Sub

End Class
