''' <summary>Employee self-service: what employees do for themselves, and what their department heads approve.</summary>
Public Class EssManagement

    Public Sub Login(ByVal LoginId As String, ByVal Password As String, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT Id, EmployeeId, EmployeeName, DepartmentId, CompanyId, ESSRole FROM Employees " &
            "WHERE ESSLogin = ? AND ESSPassword = ?", LoginId, Password)
    End Sub

    ''' <summary>The departments the employee heads.</summary>
    Public Sub CheckForDepartmentHead(ByVal Id As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT DepartmentId FROM DepartmentHeads WHERE EmployeeId = ?", Id)
    End Sub

End Class
