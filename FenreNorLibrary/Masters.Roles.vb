Partial Public Class Masters

    ''' <summary>
    ''' Fills ds with the role's name, description and permissions; an unknown RoleId gives an empty
    ''' table.
    ''' </summary>
    Public Sub GetRoleDetails(ByVal RoleId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT RoleName, Description, Permissions FROM Roles WHERE RoleId = ?", RoleId)
    End Sub

End Class
