''' <summary>System users (admin side) and their roles.</summary>
Public Class SystemUsersManagement

    ' The key AddEditSystemUser encrypts passwords with.
    Friend Const PasswordKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    ''' <summary>
    ''' Matches on the encrypted form of the given password. Stored passwords must therefore have
    ''' been encrypted with PasswordKey. An inner JOIN is used, so a user whose RoleId has no Roles
    ''' row matches nothing. A failed login leaves no user row in the result.
    ''' </summary>
    Public Sub Login(ByVal UserName As String, ByVal Password As String, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT u.SystemUserId, u.UserName, u.FullName, u.RoleId, r.RoleName, r.Permissions FROM SystemUsers u " &
            "JOIN Roles r ON r.RoleId = u.RoleId WHERE u.UserName = ? AND u.Password = ?", UserName, Encryption64.Encrypt(Password, PasswordKey))
    End Sub

    ''' <summary>
    ''' Encrypts the new password itself, unlike AddEditSystemUser, which expects it already
    ''' encrypted.
    ''' </summary>
    Public Sub ChangePassword(ByVal SystemUserId As Integer, ByVal NewPassword As String)
        DatabaseOp.Execute("UPDATE SystemUsers SET Password = ? WHERE SystemUserId = ?", Encryption64.Encrypt(NewPassword, PasswordKey), SystemUserId)
    End Sub

    Public Sub GetSystemUsersList(ByRef ds As DataSet)
        ' LEFT JOIN, so users without a matching role are still listed, with a null RoleName.
        DatabaseOp.Fill(ds, "SELECT u.SystemUserId, u.UserName, u.FullName, r.RoleName, u.Email FROM SystemUsers u " &
            "LEFT JOIN Roles r ON r.RoleId = u.RoleId ORDER BY u.UserName")
    End Sub

    Public Sub GetSystemUserDetails(ByVal SystemUserId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT FullName, UserName, Email, Phone, RoleId, CompanyAccess, Password FROM SystemUsers WHERE SystemUserId = ?", SystemUserId)
    End Sub

    ''' <summary>Adds (SystemUserId 0) or edits a system user, the password already encrypted; Flag 1 = another user has that name.</summary>
    Public Sub AddEditSystemUser(ByVal UserName As String, ByVal Password As String, ByVal FullName As String, ByVal RoleId As Integer, ByVal Phone As String,
            ByVal Email As String, ByVal CompanyAccess As String, ByVal Blank1 As String, ByVal Blank2 As String, ByVal Zero As Integer,
            ByVal Blank3 As String, ByVal Blank4 As String, ByRef SystemUserId As Integer, ByRef Flag As Integer)
        ' Excluding the user's own id lets an edit keep the same name without a clash. With
        ' SystemUserId 0, any existing user with that name sets Flag to 1.
        Flag = Count("SELECT COUNT(*) FROM SystemUsers WHERE UserName = ? AND SystemUserId <> ?", UserName, SystemUserId)
        If Flag = 1 Then Return
        If SystemUserId = 0 Then
            ' The new id goes back to the caller through the ByRef SystemUserId.
            SystemUserId = DatabaseOp.Insert("INSERT INTO SystemUsers (UserName, Password, FullName, RoleId, Phone, Email, CompanyAccess) VALUES (?, ?, ?, ?, ?, ?, ?)",
                UserName, Password, FullName, RoleId, Phone, Email, CompanyAccess)
        Else
            DatabaseOp.Execute("UPDATE SystemUsers SET UserName = ?, Password = ?, FullName = ?, RoleId = ?, Phone = ?, Email = ?, CompanyAccess = ? WHERE SystemUserId = ?",
                UserName, Password, FullName, RoleId, Phone, Email, CompanyAccess, SystemUserId)
        End If
    End Sub

    Public Sub DeleteSystemUser(ByVal SystemUserId As Integer)
        DatabaseOp.Execute("DELETE FROM SystemUsers WHERE SystemUserId = ?", SystemUserId)
    End Sub

    Public Sub GetRolesList(ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT RoleId, RoleName, Description FROM Roles ORDER BY RoleName")
    End Sub

    ''' <summary>Adds (RoleId 0) or edits a role; Result 1 = another role has that name.</summary>
    Public Sub AddEditRole(ByVal RoleName As String, ByVal Description As String, ByVal Permissions As String, ByRef RoleId As Integer, ByRef Result As Integer)
        ' Same check as for users: the role's own id is excluded, and 0 compares against all
        ' roles.
        Result = Count("SELECT COUNT(*) FROM Roles WHERE RoleName = ? AND RoleId <> ?", RoleName, RoleId)
        If Result = 1 Then Return
        If RoleId = 0 Then
            ' The new RoleId goes back through the ByRef parameter.
            RoleId = DatabaseOp.Insert("INSERT INTO Roles (RoleName, Description, Permissions) VALUES (?, ?, ?)", RoleName, Description, Permissions)
        Else
            DatabaseOp.Execute("UPDATE Roles SET RoleName = ?, Description = ?, Permissions = ? WHERE RoleId = ?", RoleName, Description, Permissions, RoleId)
        End If
    End Sub

    ''' <summary>Result 1 = system users still hold the role, which then stays.</summary>
    Public Sub DeleteRole(ByVal RoleId As Integer, ByRef Result As Integer)
        ' Result is 1 when at least one system user holds the role, in which case nothing is
        ' deleted.
        Result = Count("SELECT COUNT(*) FROM SystemUsers WHERE RoleId = ?", RoleId)
        If Result = 0 Then DatabaseOp.Execute("DELETE FROM Roles WHERE RoleId = ?", RoleId)
    End Sub

    ' 1 when the query counts any row, else 0.
    Private Shared Function Count(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        ' Any positive count collapses to 1. For example, three matching rows still return 1, so
        ' callers learn only whether a match exists, not how many.
        Return If(CInt(DatabaseOp.Scalar(sql, args)) > 0, 1, 0)
    End Function

End Class
