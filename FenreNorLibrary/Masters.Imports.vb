Partial Public Class Masters

    ''' <summary>Id: the internal Id of the employee of this employee id (code), 0 when there is none.</summary>
    Public Sub GetEmployeeIdByEmployeeCode(ByVal EmployeeCode As String, ByRef Id As Integer)
        Id = CInt(If(DatabaseOp.Scalar("SELECT Id FROM Employees WHERE EmployeeId = ?", EmployeeCode), 0))
    End Sub

End Class
