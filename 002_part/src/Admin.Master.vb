' Master page for the admin screens that checks the user is signed in, sets the page heading and
' runs a shared Add button. On Init it sends anyone without a SystemUserId in session to the home
' page. It then hides the heading row and Add button and shows them screen by screen, by matching
' the lowercased request path against known page names. Next it disables the Add button on some
' screens when the session's permission list lacks both MainAdmin and the entry for that screen.
' When Add is clicked, btnAdd_Click matches the same path again and redirects to that screen's add
' page, so a screen's Add button only works if both methods list it.
Public Partial Class Admin
    Inherits System.Web.UI.MasterPage

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        ' Response.Redirect with a single argument ends the current response, so none of the
        ' heading or permission logic below runs for a visitor without a SystemUserId.
        If Session("SystemUserId") Is Nothing Then
            Response.Redirect("~/Home.aspx")
        End If

        'Initially the Heading row must be hidden
        HeadingTR.Visible = False
        ' The button starts hidden too, so any screen whose branch does not set it, such as
        ' devicetransactions.aspx or shiftscheduling.aspx, gets no Add button.
        btnAdd.Visible = False

        'This is to show the page related heading
        Dim url As String = Request.Url.AbsolutePath.ToLower

        'The Add button is also added to each html page anyways but can be visible from here
        If url.Contains("attendancerules.aspx") Then 'Attendance Rule maintenance screen
            ' Matching is a substring test on the lowercased absolute path, and only the first
            ' branch that matches runs, so order matters wherever one page name contains another.
            ltlPageHeading.Text = "Attendance Rules"
            btnAdd.Visible = True
            HeadingTR.Visible = True

        ElseIf url.Contains("companies.aspx") Then
            ltlPageHeading.Text = "Companies List"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("departments.aspx") Then
            ltlPageHeading.Text = "Departments List"

            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("designations.aspx") Then
            ltlPageHeading.Text = "Designations List"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("devicelist.aspx") Then 'This is for device maintenance
            ltlPageHeading.Text = "Devices List"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("deviceuserlist.aspx") Then 'This is for device users
            ltlPageHeading.Text = "Devices Users"
            HeadingTR.Visible = True
            btnAdd.Visible = False

        ElseIf url.Contains("livetransactionsparameters.aspx") Then
            ltlPageHeading.Text = "Live Transactions Parameters"
            HeadingTR.Visible = True

        ElseIf url.Contains("devicetransactions.aspx") Then
            ltlPageHeading.Text = "Device Transactions List"
            HeadingTR.Visible = True

        ElseIf url.Contains("employeelist.aspx") Then
            ltlPageHeading.Text = "Employees List"
            btnAdd.Visible = True
            HeadingTR.Visible = True

        ElseIf url.Contains("employmenttypes.aspx") Then
            ltlPageHeading.Text = "Employment Types List"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("holidays.aspx") Then
            ltlPageHeading.Text = "Holidays List"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("holidaygroups.aspx") Then
            ltlPageHeading.Text = "Holidays Groups"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("leaverecords.aspx") Then
            ' A path that also contains employeeleave skips this block, so the heading row and Add
            ' button stay hidden from the defaults set above.
            If url.Contains("employeeleave") = False Then
                ltlPageHeading.Text = "Leave Records"
                HeadingTR.Visible = True
                btnAdd.Visible = True
            End If

        ElseIf url.Contains("leavesummary.aspx") Then
            ltlPageHeading.Text = "Leave Summary"
            HeadingTR.Visible = True
            btnAdd.Visible = False

        ElseIf url.Contains("leavetypes.aspx") Then
            ltlPageHeading.Text = "Leave Types List"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("odrecords.aspx") Then
            ltlPageHeading.Text = "OD Records"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("punchrecords.aspx") Then
            ' Paths that also contain addedit skip this block and keep the heading and button
            ' hidden.
            If url.Contains("addedit") = False Then
                ltlPageHeading.Text = "Punch Records"
                HeadingTR.Visible = True
                btnAdd.Visible = True
            End If

        ElseIf url.Contains("roles.aspx") Then
            ltlPageHeading.Text = "Roles"

            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("shiftscheduling.aspx") Then
            ltlPageHeading.Text = "Shift Scheduling"
            HeadingTR.Visible = True

        ElseIf url.Contains("shifttypes.aspx") Then
            ltlPageHeading.Text = "Shift Types List"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("systemusers.aspx") Then
            ltlPageHeading.Text = "System Users List"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("emailersetup.aspx") Then
            ltlPageHeading.Text = "Emailer Setup"
            ' Unlike the other branches, this one keeps the heading row hidden while still showing
            ' the Add button.
            HeadingTR.Visible = False
            btnAdd.Visible = True

        ElseIf url.Contains("deviceoperations.aspx") Then
            ' The test for add is a plain substring, so a path like
            ' /addedit/adddeviceoperations.aspx, which contains both deviceoperations.aspx and
            ' add, leaves the heading and button hidden.
            If url.Contains("add") = False Then
                ltlPageHeading.Text = "Device Operations"
                HeadingTR.Visible = True
                btnAdd.Visible = True
            End If

        ElseIf url.Contains("freezeattendance.aspx") Then
            If url.Contains("addedit") = False Then
                ltlPageHeading.Text = "Freeze Attendance"
                HeadingTR.Visible = True
                btnAdd.Visible = True
            End If

        ElseIf url.Contains("addeditdepartmentheads.aspx") Then

            ' This branch sets no heading text, so the row shows whatever text ltlPageHeading
            ' already holds.
            HeadingTR.Visible = True
            btnAdd.Visible = False

        ElseIf url.Contains("mastersettings.aspx") Then
            ltlPageHeading.Text = "Master Settings"

            HeadingTR.Visible = True
            btnAdd.Visible = False

        ElseIf url.Contains("shiftrosters.aspx") Then
            ltlPageHeading.Text = "Shift Rosters"
            HeadingTR.Visible = True
            btnAdd.Visible = True

        ElseIf url.Contains("employeeattendancelogs.aspx") Then
            'Do nothing
        ElseIf url.Contains("attendancelogs.aspx") Then 'Use attendancelogs.aspx for both Employee and Admin
            ' This branch is only reached for paths that did not match employeeattendancelogs.aspx
            ' above; that name contains attendancelogs.aspx, so testing it first is what keeps the
            ' employee log page without a heading.
            ltlPageHeading.Text = "Attendance Logs"
            HeadingTR.Visible = True
            btnAdd.Visible = False

        End If

        'Permission based disabling of the Add button
        If Session("LoggedInUserPermissions").Contains("MainAdmin") Then
            'No condition required as all will be shown
        Else
            ' Permission checks can only disable the Add button, never show or enable it, and each
            ' one applies only on its own screen. For example, a user without
            ' chkManagePunchRecords on punchrecords.aspx sees the button greyed out rather than
            ' hidden. The session value must be present, because Contains is called on it
            ' directly.
            If Not Session("LoggedInUserPermissions").Contains("chkManageEmployeeDetails") Then
                If url.Contains("employeelist.aspx") Then btnAdd.Enabled = False
            End If

            If Not Session("LoggedInUserPermissions").Contains("chkManageOnDutyRecords") Then
                If url.Contains("odrecords.aspx") Then btnAdd.Enabled = False
            End If

            If Not Session("LoggedInUserPermissions").Contains("chkManagePunchRecords") Then
                If url.Contains("punchrecords.aspx") Then btnAdd.Enabled = False
            End If

            If Not Session("LoggedInUserPermissions").Contains("chkManageLeaveRecords") Then
                If url.Contains("leaverecords.aspx") Then btnAdd.Enabled = False
            End If

            If Not Session("LoggedInUserPermissions").Contains("chkShiftScheduling") Then
                If url.Contains("shiftscheduling.aspx") Then btnAdd.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on postback after Page_Init has run again for the same request, and works out the path
    ''' the same way to choose the add page. A path that matches none of these names, such as
    ''' deviceuserlist.aspx, causes no redirect, so the user stays on the current page.
    ''' </summary>
    Protected Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim url As String = Request.Url.AbsolutePath.ToLower

        If url.Contains("attendancerules.aspx") Then
            Response.Redirect("~/AddEdit/AddEditattendancerule.aspx")

        ElseIf url.Contains("companies.aspx") Then
            Response.Redirect("~/AddEdit/AddEditcompany.aspx")

        ElseIf url.Contains("departments.aspx") Then
            Response.Redirect("~/AddEdit/AddEditdepartment.aspx")

        ElseIf url.Contains("designations.aspx") Then
            Response.Redirect("~/AddEdit/AddEditdesignation.aspx")

        ElseIf url.Contains("devicelist.aspx") Then 'This is for device maintenance
            Response.Redirect("~/AddEdit/AddEditdevice.aspx")

        ElseIf url.Contains("deviceoperations.aspx") Then
            Response.Redirect("~/AddEdit/AddDeviceOperations.aspx")

        ElseIf url.Contains("employeelist.aspx") Then
            ' Employees are added through a page in the employee subfolder rather than directly
            ' under AddEdit like the other targets.
            Response.Redirect("~/AddEdit/employee/Addemployee.aspx")

        ElseIf url.Contains("employmenttypes.aspx") Then
            Response.Redirect("~/AddEdit/AddEditemploymenttype.aspx")

        ElseIf url.Contains("holidays.aspx") Then
            Response.Redirect("~/AddEdit/AddEditholiday.aspx")

        ElseIf url.Contains("holidaygroups.aspx") Then
            Response.Redirect("~/AddEdit/AddEditholidayGroup.aspx")

        ElseIf url.Contains("leavetypes.aspx") Then
            Response.Redirect("~/AddEdit/AddEditleavetype.aspx")

        ElseIf url.Contains("punchrecords.aspx") Then
            Response.Redirect("~/AddEdit/AddPunchRecord.aspx")

        ElseIf url.Contains("roles.aspx") Then
            Response.Redirect("~/AddEdit/AddEditrole.aspx")

        ElseIf url.Contains("shifttypes.aspx") Then
            Response.Redirect("~/AddEdit/AddEditshifttype.aspx")

        ElseIf url.Contains("systemusers.aspx") Then
            Response.Redirect("~/AddEdit/AddEditsystemuser.aspx")

        ElseIf url.Contains("freezeattendance.aspx") Then
            Response.Redirect("~/AddEdit/AddEditfreezeattendance.aspx")

        ElseIf url.Contains("leaverecords.aspx") Then
            Response.Redirect("~/AddEdit/AddLeaveRecord.aspx")

        ElseIf url.Contains("odrecords.aspx") Then
            Response.Redirect("~/AddEdit/AddODRecord.aspx")

        ElseIf url.Contains("shiftrosters.aspx") Then
            Response.Redirect("~/AddEdit/AddEditShiftRoster.aspx")

        End If

    End Sub

End Class
