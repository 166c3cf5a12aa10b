Imports FenreNorLibrary
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web

Partial Class _Default
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared, so a single value is held for the whole application, not per session;
    ''' ValidateLicenseKey writes it and btnLogin_Click reads it right after, within the same
    ''' request.
    ''' </summary>
    Public Shared IsUnderEvalution As Boolean
    ''' <summary>
    ''' Days left before the license expiry date, as computed by ValidateLicenseKey; 0 means the
    ''' expiry date is today or already past.
    ''' </summary>
    Public Shared Diff As Integer
    ''' <summary>
    ''' Logs in either an admin (drop-down set to "Admin") or an employee, fills Session with the
    ''' user's details and redirects; on failure it only sets ltlMessage.
    ''' </summary>
    Protected Sub btnLogin_Click(sender As Object, e As System.EventArgs) Handles btnLogin.Click
        Dim RoleType As String = ""
        RoleType = drpLoginType.Text
        ltlMessage.Text = ""
        If RoleType = "Admin" Then
            Dim objUsers As New SystemUsersManagement
            Dim ds As New DataSet
            ' Apostrophes are removed and each '#' becomes "@123456" in the login name before the
            ' lookup; the password is passed unchanged. An empty first table means no match.
            objUsers.Login(txtLogin.Text.Replace("'", "").Replace("#", "@123456"), txtPassword.Text, ds)
            If ds.Tables(0).Rows.Count = 0 Then
                ltlMessage.Text = "Invalid Login Details"
            Else
                Dim objcust As New CustomObjects
                ' On a True result, IsUnderEvalution decides the target page. On False, Session is
                ' still filled and the license update window is shown instead of redirecting.
                If ValidateLicenseKey() = True Then
                    Session("LoggedInUserId") = ds.Tables(0).Rows(0)("SystemUserId")
                    Session("LoggedInUserName") = ds.Tables(0).Rows(0)("FullName")
                    Session("LoggedInUserRoleId") = ds.Tables(0).Rows(0)("RoleId")
                    Session("LoggedInUserRoleName") = ds.Tables(0).Rows(0)("RoleName")
                    Session("LoggedInUserPermissions") = ds.Tables(0).Rows(0)("Permissions")
                    Session("SystemUserId") = Session("LoggedInUserId")
                    If IsUnderEvalution = True Then
                        ' Diff carries the remaining days, e.g. an expiry 10 days ahead gives
                        ' EvalutionPeriod.aspx?Diff=10.
                        Response.Redirect("EvalutionPeriod.aspx?Diff=" & Diff)
                    Else
                        Response.Redirect("Main.aspx")
                    End If
                Else
                    Session("LoggedInUserId") = ds.Tables(0).Rows(0)("SystemUserId")
                    Session("LoggedInUserName") = ds.Tables(0).Rows(0)("FullName")
                    Session("LoggedInUserRoleId") = ds.Tables(0).Rows(0)("RoleId")
                    Session("LoggedInUserRoleName") = ds.Tables(0).Rows(0)("RoleName")
                    Session("LoggedInUserPermissions") = ds.Tables(0).Rows(0)("Permissions")
                    Session("SystemUserId") = Session("LoggedInUserId")
                    ' Makes the update-license window visible. Its Yes button is handled by
                    ' Btn_LicenseYes_Click.
                    If ShowConfirmMessage("Please Update your license key") = True Then

                    End If

                End If

            End If

        Else

            Dim objUsers As New EssManagement
            ltlMessage.Text = ""
            Dim ds As New DataSet
            objUsers.Login(txtLogin.Text.Replace("'", "").Replace("#", "@123456"), txtPassword.Text, ds)
            If ds.Tables(0).Rows.Count = 0 Then
                ltlMessage.Text = "Invalid Login Details"
            Else

                ' A "Department Head" selection is accepted for a "Normal User" only if
                ' CheckForDepartmentHead returns rows, and it is accepted for an "HR Executive".
                ' Any other ESSRole is refused.
                If rbtn.SelectedValue.ToString = "Department Head" Then
                    If ds.Tables(0).Rows(0)("ESSRole").ToString = "Normal User" Then

                        Dim suppds As New DataSet
                        objUsers.CheckForDepartmentHead(ds.Tables(0).Rows(0)("Id"), suppds)
                        If suppds.Tables(0).Rows.Count > 0 Then

                            Dim DepartmentId As String = ""
                            For i As Integer = 0 To suppds.Tables(0).Rows.Count - 1
                                DepartmentId = DepartmentId & suppds.Tables(0).Rows(i)("DepartmentId").ToString & ","
                            Next
                            Session("DepartmentId") = ds.Tables(0).Rows(0)("DepartmentId")
                            Session("CompanyId") = ds.Tables(0).Rows(0)("CompanyId")
                            Session("EmpName") = ds.Tables(0).Rows(0)("EmployeeName")
                            Session("EmpID") = ds.Tables(0).Rows(0)("EmployeeId")
                            Session("ID") = ds.Tables(0).Rows(0)("Id")
                            Session("EmpRole") = rbtn.SelectedValue
                            Session("DepartmentAccess") = DepartmentId.TrimEnd(",")
                            Response.Redirect("ESS/HomePage.aspx")

                        Else

                            ltlMessage.Text = "You Don't have Permission to access"

                        End If




                    ElseIf ds.Tables(0).Rows(0)("ESSRole").ToString = "HR Executive" Then
                        Session("DepartmentId") = ds.Tables(0).Rows(0)("DepartmentId")
                        Session("CompanyId") = ds.Tables(0).Rows(0)("CompanyId")
                        Session("EmpName") = ds.Tables(0).Rows(0)("EmployeeName")
                        Session("EmpID") = ds.Tables(0).Rows(0)("EmployeeId")
                        Session("ID") = ds.Tables(0).Rows(0)("Id")
                        Session("EmpRole") = rbtn.SelectedValue
                        ' HR Executives get "All" instead of a department list.
                        Session("DepartmentAccess") = "All"
                        Response.Redirect("ESS/HomePage.aspx")
                    Else
                        ltlMessage.Text = "You Don't have Permission to access"
                        Exit Sub
                    End If

                Else

                    ' Any other radio selection logs in without setting DepartmentAccess.
                    Session("DepartmentId") = ds.Tables(0).Rows(0)("DepartmentId")
                    Session("CompanyId") = ds.Tables(0).Rows(0)("CompanyId")
                    Session("EmpName") = ds.Tables(0).Rows(0)("EmployeeName")
                    Session("EmpID") = ds.Tables(0).Rows(0)("EmployeeId")
                    Session("ID") = ds.Tables(0).Rows(0)("Id")
                    Session("EmpRole") = rbtn.SelectedValue
                    Response.Redirect("ESS/HomePage.aspx")

                End If

                ' Redirect ends the response, and the refused branch exits. So this check is
                ' reached only when a Normal User chose Department Head and heads no department,
                ' and it repeats the refusal message.
                If (ds.Tables(0).Rows(0)("ESSRole").ToString = "Normal User") And (rbtn.SelectedValue.ToString = "Department Head") Then
                    ltlMessage.Text = "You Don't have Permission to access"

                Else

                    Session("DepartmentId") = ds.Tables(0).Rows(0)("DepartmentId")
                    Session("CompanyId") = ds.Tables(0).Rows(0)("CompanyId")
                    Session("EmpName") = ds.Tables(0).Rows(0)("EmployeeName")
                    Session("EmpID") = ds.Tables(0).Rows(0)("EmployeeId")
                    Session("ID") = ds.Tables(0).Rows(0)("Id")
                    Session("EmpRole") = rbtn.SelectedValue
                    Response.Redirect("ESS/HomePage.aspx")


                End If


            End If

        End If
    End Sub
    ''' <summary>
    ''' Turns the license in Session("LicenseSettings") into a login decision and sets Diff and
    ''' IsUnderEvalution. Session must already hold a CustomObjects there, or the cast or member
    ''' access fails.
    ''' </summary>
    Private Function ValidateLicenseKey() As Boolean
        Dim IsValid As Boolean = CType(Session("LicenseSettings"), CustomObjects).IsValidLicense
        IsUnderEvalution = False
        Diff = 0

        If IsValid = False Then

            ' Whole days between expiry and today's date, with the time of day dropped. The result
            ' is absolute, so a past expiry also gives a positive count.
            Diff = Math.Abs(DateDiff(DateInterval.Day, CDate(CType(Session("LicenseSettings"), CustomObjects).ExpiryDate), CDate(Now.ToString("yyyy-MM-dd"))))

            ' An expiry date of today or earlier is still before the current time, so Diff is
            ' forced to 0. For example, yesterday would otherwise give 1.
            If CDate(CType(Session("LicenseSettings"), CustomObjects).ExpiryDate) < Now Then

                Diff = 0

            End If
            ' A license flagged invalid is let in only in the final 1–30 days, and then as an
            ' evaluation. For example, 45 days left or already expired both return False.
            If Diff = 0 Or Diff > 30 Then

                Return False
            Else
                IsUnderEvalution = True
                IsValid = True
                Return IsValid
            End If

        Else

            ' Same day count for a license flagged valid.
            Diff = Math.Abs(DateDiff(DateInterval.Day, CDate(CType(Session("LicenseSettings"), CustomObjects).ExpiryDate), CDate(Now.ToString("yyyy-MM-dd"))))

            If CDate(CType(Session("LicenseSettings"), CustomObjects).ExpiryDate) < Now Then

                Diff = 0

            End If
            ' A valid license whose expiry is today or past is refused.
            If Diff = 0 Then
                Return False
            Else
                ' A valid license with 1–30 days left still logs in, but through the evaluation
                ' page. With more than 30 days left it returns True without evaluation.
                If Diff > 0 And Diff <= 30 Then

                    IsUnderEvalution = True
                    IsValid = True
                    Return IsValid
                Else
                    If IsValid = True Then

                    End If
                    Return IsValid

                End If
            End If
        End If


    End Function
    ''' <summary>
    ''' Shows the update-license window on the page being rendered. The function assigns no return
    ''' value, so it returns False.
    ''' </summary>
    Public Function ShowConfirmMessage(ByVal Msg) As Boolean
        CType(wnd_UpdateLicesnseMessageWindow, System.Web.UI.Control).Visible = True
        wnd_UpdateLicesnseMessageWindow.VisibleOnLoad = True

    End Function
    Protected Sub Btn_LicenseYes_Click(sender As Object, e As EventArgs) Handles Btn_LicenseYes.Click
        ' Marks the session with "11" under IsExpired before moving to AboutUs.aspx.
        Session("IsExpired") = "11"
        Response.Redirect("AboutUs.aspx")

    End Sub
    ''' <summary>
    ''' When the login type changes, clears the message and password. The login name becomes "Admin"
    ''' for admins and blank for employees, and the employee role row is shown only for employee
    ''' logins.
    ''' </summary>
    Protected Sub drpLoginType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpLoginType.SelectedIndexChanged


        If drpLoginType.Text = "Admin" Then
            ltlMessage.Text = ""
            txtLogin.Text = "Admin"
            txtPassword.Text = ""
            ltrHeader.Text = "Admin "
            trLoginType.Visible = False

        Else
            ltlMessage.Text = ""
            txtLogin.Text = ""
            txtPassword.Text = ""
            ltrHeader.Text = "Employee Self Service "
            trLoginType.Visible = True
        End If

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only the first request sets these defaults from the drop-down's initial value, so
        ' postbacks keep what the user typed.
        If Not IsPostBack Then
            Dim RoleType As String = ""

            RoleType = drpLoginType.Text

            If RoleType = "Admin" Then
                txtLogin.Text = "Admin"
                txtPassword.Text = ""
                ltrHeader.Text = "Admin "
                trLoginType.Visible = False

            Else
                txtLogin.Text = ""
                txtPassword.Text = ""
                ltrHeader.Text = "Employee Self Service "
                trLoginType.Visible = True
            End If
        End If

    End Sub
End Class
