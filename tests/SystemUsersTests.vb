''' <summary>Roles and their permissions, system users, the menu's gating by role, and change password.</summary>
Public Class SystemUsersTests

    ' The Code of the list row whose first column is name.
    Private Shared Function CodeOf(ByVal w As Web, ByVal list As String, ByVal name As String) As String
        ' Returns the digits after the first Code= that follows the cell equal to name, or an
        ' empty string when no row matches. Singleline lets the match cross lines, and name is
        ' used as a regular expression.
        w.Get(list)
        Return Regex.Match(w.Html, "<td>" & name & "</td>.*?Code=(\d+)", RegexOptions.Singleline).Groups(1).Value
    End Function

    Private Shared Function AddRole(ByVal w As Web, ByVal name As String, ByVal permission As String) As String
        w.Get("/AddEdit/AddEditRole.aspx")
        ' permission is the name of the single checkbox ticked for the new role.
        w.Post("txtRoleName", name, "txtDescription", "Clerks", permission, "on", "btnOK", "Add")
        Assert.Contains("Role details added successfully.", w.Html)
        Return CodeOf(w, "/Roles.aspx", name)
    End Function

    Private Shared Function AddUser(ByVal w As Web, ByVal name As String, ByVal password As String, ByVal roleId As String) As String
        w.Get("/AddEdit/AddEditSystemUser.aspx")
        ' drpRole takes the role code as the option value itself, without the "=" text lookup.
        w.Post("txtUserName", name, "txtPassword", password, "txtFullName", "Clerk " & name, "drpRole", roleId, "btnOK", "Add")
        Assert.Contains("System User added successfully.", w.Html)
        Return CodeOf(w, "/SystemUsers.aspx", name)
    End Function

    <Fact>
    Public Sub RoleIsAddedEditedAndDeleted()
        Dim w = Web.Admin(), name = Web.Unique("Role")
        Dim id = AddRole(w, name, "chkMasterDetails")
        w.Get("/AddEdit/AddEditRole.aspx?Code=" & id)
        ' The form posts back with chkMasterDetails still ticked, so the role ends with both
        ' permissions.
        w.Post("txtDescription", "Edited", "chkGenerateReoprts", "on", "btnOK", "Save")
        Assert.Contains("Role details saved successfully.", w.Html)
        w.Get("/AddEdit/AddEditRole.aspx?Code=" & id)
        ' Exactly the two ticked permissions come back checked.
        Assert.Equal(2, Regex.Matches(w.Html, "type=""checkbox""[^>]*checked").Count)
        Assert.Matches("chkGenerateReoprts"" checked", w.Html)
        Assert.Matches("chkMasterDetails"" checked", w.Html)
        ' Get returns the page's Html, so the list is checked in place.
        Assert.Contains("<td>" & name & "</td><td>Edited</td>", w.Get("/Roles.aspx"))
        ' Command=Delete opens the role page as a confirmation before the Delete click.
        w.Get("/AddEdit/AddEditRole.aspx?Code=" & id & "&Command=Delete")
        Assert.Contains("Are you sure you want to delete?", w.Html)
        w.Post("btnOK", "Delete")
        Assert.Contains("Role deleted successfully.", w.Html)
        Assert.DoesNotContain(name, w.Get("/Roles.aspx"))
    End Sub

    <Fact>
    Public Sub RoleRefusesABlankOrDuplicateName()
        Dim w = Web.Admin()
        w.Get("/AddEdit/AddEditRole.aspx")
        ' A single space counts as blank.
        w.Post("txtRoleName", " ", "btnOK", "Add")
        Assert.Contains("Role Name Cannot be Blank", w.Html)
        ' The test takes Administrator to be an existing role name.
        w.Post("txtRoleName", "Administrator", "btnOK", "Add")
        Assert.Contains("Error: Duplicate Role name.", w.Html)
    End Sub

    <Fact>
    Public Sub SystemUserIsAddedEditedAndDeletedAndSeesWhatItsRoleHolds()
        Dim w = Web.Admin(), user = Web.Unique("u")
        ' The role grants only the master details permission.
        Dim role = AddRole(w, Web.Unique("Role"), "chkMasterDetails")
        Dim id = AddUser(w, user, "pw1", role)
        Dim u = Web.Login(user, "pw1")
        u.Get("Main.aspx")
        u.Post("osm", "Companies")
        Assert.Contains("src=""Companies.aspx""", u.Html)
        ' The role holds nothing but master details, yet Change password is still reached.
        u.Post("osm", "ChangePassword")
        Assert.Contains("src=""ChangePassword.aspx""", u.Html)
        ' Roles lies outside the role's permission, so the frame gets the no-permission page.
        u.Post("osm", "Roles")
        Assert.Contains("src=""NoPermission.aspx""", u.Html)
        Assert.Contains("You don't have permission", u.Get("NoPermission.aspx"))
        w.Get("/AddEdit/AddEditSystemUser.aspx?Code=" & id)
        ' The edit form shows the user's role as the chosen option.
        Assert.Matches("selected=""selected"" value=""" & role & """", w.Html)
        w.Post("txtFullName", "Renamed", "btnOK", "Save")
        Assert.Contains("System User details saved successfully.", w.Html)
        Assert.Contains("<td>Renamed</td>", w.Get("/SystemUsers.aspx"))
        ' The licence message shows that the renamed user's login still passes.
        Assert.Contains("Please Update your license key", Web.Login(user, "pw1").Html)
        w.Get("/AddEdit/AddEditRole.aspx?Code=" & role & "&Command=Delete")
        w.Post("btnOK", "Delete")
        ' A role still held by a user cannot be deleted.
        Assert.Contains("Records with this Role exist. Unable to delete.", w.Html)
        w.Get("/AddEdit/AddEditSystemUser.aspx?Code=" & id & "&Command=Delete")
        w.Post("btnOK", "Delete")
        Assert.Contains("System User deleted successfully.", w.Html)
        ' After the delete, the same login is refused.
        Assert.Contains("Invalid Login Details", Web.Login(user, "pw1").Html)
    End Sub

    <Fact>
    Public Sub SystemUserRefusesABlankOrDuplicateNameAndEditingOneself()
        Dim w = Web.Admin()
        w.Get("/AddEdit/AddEditSystemUser.aspx")
        w.Post("txtUserName", "", "btnOK", "Add")
        Assert.Contains("User Name Cannot be Blank", w.Html)
        w.Post("txtUserName", "Admin", "txtPassword", "x", "btnOK", "Add")
        Assert.Contains("Error: Duplicate User name.", w.Html)
        ' The test takes Code 1 to be the logged-in Admin itself.
        w.Get("/AddEdit/AddEditSystemUser.aspx?Code=1")
        Assert.Contains("Cannot edit/delete  self detail.", w.Html)
    End Sub

    <Fact>
    Public Sub ChangedPasswordLogsInAndTheOldOneNoLonger()
        Dim user = Web.Unique("u")
        ' Role "1" is posted as a raw option value.
        AddUser(Web.Admin(), user, "old1", "1")
        Dim u = Web.Login(user, "old1")
        u.Get("ChangePassword.aspx")
        ' Spaces alone count as a blank password.
        u.Post("txtNewPassword", " ", "txtConfirmPassword", " ", "btnOK", "Save")
        Assert.Contains("Password cannot be blank.", u.Html)
        u.Post("txtNewPassword", "new1", "txtConfirmPassword", "new2", "btnOK", "Save")
        Assert.Contains("New password and Confirm password are not same.", u.Html)
        u.Post("txtNewPassword", "new1", "txtConfirmPassword", "new1", "btnOK", "Save")
        Assert.Contains("Password changed.", u.Html)
        ' The new password logs in, and the old one is refused.
        Assert.Contains("Please Update your license key", Web.Login(user, "new1").Html)
        Assert.Contains("Invalid Login Details", Web.Login(user, "old1").Html)
    End Sub

End Class
