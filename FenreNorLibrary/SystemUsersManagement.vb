''' <summary>System users (admin side) and their roles.</summary>
Public Class SystemUsersManagement

    ' The key AddEditSystemUser encrypts passwords with.
    Friend Const PasswordKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    Public Sub Login(ByVal UserName As String, ByVal Password As String, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT u.SystemUserId, u.UserName, u.FullName, u.RoleId, r.RoleName, r.Permissions FROM SystemUsers u " &
            "JOIN Roles r ON r.RoleId = u.RoleId WHERE u.UserName = ? AND u.Password = ?", UserName, Encryption64.Encrypt(Password, PasswordKey))
    End Sub

End Class
