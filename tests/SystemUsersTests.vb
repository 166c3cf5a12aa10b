''' <summary>Roles and their permissions, system users, the menu's gating by role, and change password.</summary>
Public Class SystemUsersTests

    ' Posts the form back with fields named by control id (the page's full names are found in its form).
    Private Shared Function Post(ByVal w As Web, ByVal ParamArray pairs() As String) As String
        Dim names = Regex.Matches(w.Html, "name=""([^""]+)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
        For i = 0 To pairs.Length - 1 Step 2
            Dim id = "$" & pairs(i)
            pairs(i) = If(names.FirstOrDefault(Function(n) n.EndsWith(id)), pairs(i))
        Next
        Return w.Post(pairs)
    End Function

    Private Shared Function Unique(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ' The Code of the list row whose first column is name.
    Private Shared Function CodeOf(ByVal w As Web, ByVal list As String, ByVal name As String) As String
        w.Get(list)
        Return Regex.Match(w.Html, "<td>" & name & "</td>.*?Code=(\d+)", RegexOptions.Singleline).Groups(1).Value
    End Function

    Private Shared Function AddRole(ByVal w As Web, ByVal name As String, ByVal permission As String) As String
        w.Get("/AddEdit/AddEditRole.aspx")
        Post(w, "txtRoleName", name, "txtDescription", "Clerks", permission, "on", "btnOK", "Add")
        Assert.Contains("Role details added successfully.", w.Html)
        Return CodeOf(w, "/Roles.aspx", name)
    End Function

    Private Shared Function AddUser(ByVal w As Web, ByVal name As String, ByVal password As String, ByVal roleId As String) As String
        w.Get("/AddEdit/AddEditSystemUser.aspx")
        Post(w, "txtUserName", name, "txtPassword", password, "txtFullName", "Clerk " & name, "drpRole", roleId, "btnOK", "Add")
        Assert.Contains("System User added successfully.", w.Html)
        Return CodeOf(w, "/SystemUsers.aspx", name)
    End Function

    Private Shared Function LogIn(ByVal user As String, ByVal password As String) As Web
        Dim w As New Web
        w.Get("Default.aspx")
        w.Post("txtLogin", user, "txtPassword", password, "btnLogin", "Login")
        Return w
    End Function

    <Fact>
    Public Sub RoleIsAddedEditedAndDeleted()
        Dim w = Web.Admin(), name = Unique("Role")
        Dim id = AddRole(w, name, "chkMasterDetails")
        w.Get("/AddEdit/AddEditRole.aspx?Code=" & id)
        Post(w, "txtDescription", "Edited", "chkGenerateReoprts", "on", "btnOK", "Save")
        Assert.Contains("Role details saved successfully.", w.Html)
        w.Get("/AddEdit/AddEditRole.aspx?Code=" & id)
        Assert.Equal(2, Regex.Matches(w.Html, "type=""checkbox""[^>]*checked").Count)
        Assert.Matches("chkGenerateReoprts"" checked", w.Html)
        Assert.Matches("chkMasterDetails"" checked", w.Html)
        Assert.Contains("<td>" & name & "</td><td>Edited</td>", w.Get("/Roles.aspx"))
        w.Get("/AddEdit/AddEditRole.aspx?Code=" & id & "&Command=Delete")
        Assert.Contains("Are you sure you want to delete?", w.Html)
        Post(w, "btnOK", "Delete")
        Assert.Contains("Role deleted successfully.", w.Html)
        Assert.DoesNotContain(name, w.Get("/Roles.aspx"))
    End Sub

    <Fact>
    Public Sub RoleRefusesABlankOrDuplicateName()
        Dim w = Web.Admin()
        w.Get("/AddEdit/AddEditRole.aspx")
        Post(w, "txtRoleName", " ", "btnOK", "Add")
        Assert.Contains("Role Name Cannot be Blank", w.Html)
        Post(w, "txtRoleName", "Administrator", "btnOK", "Add")
        Assert.Contains("Error: Duplicate Role name.", w.Html)
    End Sub

    <Fact>
    Public Sub SystemUserIsAddedEditedAndDeletedAndSeesWhatItsRoleHolds()
        Dim w = Web.Admin(), user = Unique("u")
        Dim role = AddRole(w, Unique("Role"), "chkMasterDetails")
        Dim id = AddUser(w, user, "pw1", role)
        Dim u = LogIn(user, "pw1")
        u.Get("Main.aspx")
        Post(u, "osm", "Companies")
        Assert.Contains("src=""Companies.aspx""", u.Html)
        Post(u, "osm", "ChangePassword")
        Assert.Contains("src=""ChangePassword.aspx""", u.Html)
        Post(u, "osm", "Roles")
        Assert.Contains("src=""NoPermission.aspx""", u.Html)
        Assert.Contains("You don't have permission", u.Get("NoPermission.aspx"))
        w.Get("/AddEdit/AddEditSystemUser.aspx?Code=" & id)
        Assert.Matches("selected=""selected"" value=""" & role & """", w.Html)
        Post(w, "txtFullName", "Renamed", "btnOK", "Save")
        Assert.Contains("System User details saved successfully.", w.Html)
        Assert.Contains("<td>Renamed</td>", w.Get("/SystemUsers.aspx"))
        Assert.Contains("Please Update your license key", LogIn(user, "pw1").Html)
        w.Get("/AddEdit/AddEditRole.aspx?Code=" & role & "&Command=Delete")
        Post(w, "btnOK", "Delete")
        Assert.Contains("Records with this Role exist. Unable to delete.", w.Html)
        w.Get("/AddEdit/AddEditSystemUser.aspx?Code=" & id & "&Command=Delete")
        Post(w, "btnOK", "Delete")
        Assert.Contains("System User deleted successfully.", w.Html)
        Assert.Contains("Invalid Login Details", LogIn(user, "pw1").Html)
    End Sub

    <Fact>
    Public Sub SystemUserRefusesABlankOrDuplicateNameAndEditingOneself()
        Dim w = Web.Admin()
        w.Get("/AddEdit/AddEditSystemUser.aspx")
        Post(w, "txtUserName", "", "btnOK", "Add")
        Assert.Contains("User Name Cannot be Blank", w.Html)
        Post(w, "txtUserName", "Admin", "txtPassword", "x", "btnOK", "Add")
        Assert.Contains("Error: Duplicate User name.", w.Html)
        w.Get("/AddEdit/AddEditSystemUser.aspx?Code=1")
        Assert.Contains("Cannot edit/delete  self detail.", w.Html)
    End Sub

    <Fact>
    Public Sub ChangedPasswordLogsInAndTheOldOneNoLonger()
        Dim user = Unique("u")
        AddUser(Web.Admin(), user, "old1", "1")
        Dim u = LogIn(user, "old1")
        u.Get("ChangePassword.aspx")
        Post(u, "txtNewPassword", " ", "txtConfirmPassword", " ", "btnOK", "Save")
        Assert.Contains("Password cannot be blank.", u.Html)
        Post(u, "txtNewPassword", "new1", "txtConfirmPassword", "new2", "btnOK", "Save")
        Assert.Contains("New password and Confirm password are not same.", u.Html)
        Post(u, "txtNewPassword", "new1", "txtConfirmPassword", "new1", "btnOK", "Save")
        Assert.Contains("Password changed.", u.Html)
        Assert.Contains("Please Update your license key", LogIn(user, "new1").Html)
        Assert.Contains("Invalid Login Details", LogIn(user, "old1").Html)
    End Sub

End Class
