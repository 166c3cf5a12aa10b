' Adds, edits or deletes a role and its permission checkboxes. On first load, the Code and Command
' query values choose Add, Save or Delete mode, and an existing role's name, description and
' permissions fill the form. On OK, the permissions become either the literal "MainAdmin" or
' checkbox IDs joined by semicolons. That string goes to the library's AddEditRole, or DeleteRole
' is called instead, and a Result of 1 means the library refused. The role id crosses the postback
' in lblRoleId's text, because the RoleId field starts over on each request.
Imports System.Web.UI.WebControls

Public Class AddEdit_AddEditRole

    Inherits System.Web.UI.Page

    Protected WithEvents item1 As Global.OboutInc.EasyMenu_Pro.MenuItem
    Protected WithEvents EasymenuTabStrip As Global.OboutInc.EasyMenu_Pro.EasyMenu
    Protected WithEvents lblRoleId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtRoleName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents chkMainAdmin As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtDescription As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents chkManageEmployeeDetails As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkSystemUserManagement As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkImportEmployeeRecords As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkEmailerSetup As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkManageLeaveRecords As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkManageDeviceDetails As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkExportEmployeeRecords As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkBackupDatabase As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkManageOnDutyRecords As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkDeviceManager As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkUploadEmployees As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkBackupRestoreLogs As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkManagePunchRecords As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkCalculateAttendance As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkImportUsersfromUSB As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkShiftScheduling As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkFreezeAttendance As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkImportTransactionsfromUSB As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkMasterDetails As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkGenerateReoprts As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkImportUserPics As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents ltlMessage As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents btnOK As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Set from the query string on first load and from lblRoleId when OK is clicked; it holds
    ''' nothing between requests.
    ''' </summary>
    Public RoleId As Integer

    ''' <summary>
    ''' Reverses the format built in btnOK_Click: "MainAdmin" checks only the admin box; otherwise
    ''' each non-empty segment is a checkbox ID looked up in the master page's ContentPlaceHolder1.
    ''' Example: "chkBackupDatabase;chkShiftScheduling;" splits into three parts, the trailing empty
    ''' one is skipped, and those two boxes are checked.
    ''' </summary>
    Sub LoadPermissions(ByVal Permissions As String)
        Dim ArrPermissions() As String
        Dim PermissionCheckbox As CheckBox

        If Permissions = "MainAdmin" Then
            chkMainAdmin.Checked = True
        Else
            chkMainAdmin.Checked = False
            ArrPermissions = Permissions.Split(";"c)
            For i As Integer = 0 To ArrPermissions.Length - 1
                If ArrPermissions(i) <> "" Then
                    Dim Per() As String = ArrPermissions(i).Split(";"c)
                    PermissionCheckbox = CType(Master.FindControl("ContentPlaceHolder1").FindControl(Per(0)), CheckBox)

                    ' A stored ID that matches no control on the page is ignored rather than
                    ' raising an error.
                    If Not PermissionCheckbox Is Nothing Then
                        PermissionCheckbox.Checked = True
                    End If
                End If
            Next
        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ArrPermissions As String
        ' A blank or whitespace-only name stops here, before any library call.
        If txtRoleName.Text.Trim = "" Then
            ltlMessage.Text = "Role Name Cannot be Blank"
        Else
            If chkMainAdmin.Checked = True Then
                ArrPermissions = "MainAdmin"
            Else
                ArrPermissions = ""
                Dim mcph As ContentPlaceHolder
                mcph = CType(Master.FindControl("ContentPlaceHolder1"), ContentPlaceHolder)
                ' Walks the placeholder's children from last to first. Any child whose ID contains
                ' "chk", except the main admin box, counts. A child with no ID, or one that is not
                ' a CheckBox, throws inside the Try and is passed over.
                For cntr As Integer = mcph.Controls.Count - 1 To 0 Step -1
                    Try
                        If mcph.Controls(cntr).ID.Contains("chk") Then
                            If Not mcph.Controls(cntr).ID.Contains("chkMainAdmin") Then
                                If CType(mcph.Controls(cntr), CheckBox).Checked Then
                                    ' Each checked box adds its ID plus ";", so the string ends
                                    ' with a semicolon that LoadPermissions skips as an empty
                                    ' segment.
                                    ArrPermissions = ArrPermissions & mcph.Controls(cntr).ID & ";"
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If

            Dim SysSetup As New FenreNorLibrary.SystemUsersManagement
            Dim Result As Integer
            ' lblRoleId was filled on first load; 0 means a new role.
            RoleId = CInt(lblRoleId.Text)
            If RoleId <> 0 Then

                ' The button text set in Page_Load picks the action: "Save" edits, while any other
                ' text with a non-zero id (the "Delete" text) deletes.
                If btnOK.Text.ToLower = "save" Then
                    ' Single quotes are stripped and "#" is replaced with a fixed text in both
                    ' name and description before storing. Result is passed in for the library to
                    ' set, and 1 is shown as a duplicate name.
                    SysSetup.AddEditRole(txtRoleName.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), ArrPermissions, RoleId, Result)

                    If Result = 1 Then
                        ltlMessage.Text = "Duplicate Role name."
                        Exit Sub
                    Else
                        ltlMessage.Text = "Role details saved successfully."
                        ' Disabling OK after success stops a second click from repeating the same
                        ' add, save or delete.
                        btnOK.Enabled = False
                    End If
                Else
                    ' DeleteRole's Result of 1 is reported as the role still being used by
                    ' records.
                    SysSetup.DeleteRole(RoleId, Result)

                    If Result = 1 Then
                        ltlMessage.Text = "Records with this Role exist. Unable to delete."
                        Exit Sub
                    Else
                        ltlMessage.Text = "Role deleted successfully."
                        btnOK.Enabled = False
                    End If
                End If
            Else
                Result = 0
                ' Reached only when lblRoleId is 0, and reported as an add; the same duplicate
                ' check on Result follows.
                SysSetup.AddEditRole(txtRoleName.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), ArrPermissions, RoleId, Result)

                If Result = 1 Then
                    ltlMessage.Text = "Error: Duplicate Role name."
                    Exit Sub
                Else
                    ltlMessage.Text = "Role details added successfully."
                    btnOK.Enabled = False
                End If
            End If

        End If
    End Sub

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Goes back to the role list one folder up.
        Response.Redirect("../Roles.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Departments As FenreNorLibrary.Masters
        If Not IsPostBack Then
            btnOK.Text = "Add"
            lblRoleId.Text = CStr(0)
            ' A non-numeric Code falls back to 0, which leaves the page in Add mode. Example:
            ' ?Code=5 gives Save mode, and ?Code=5&Command=x gives Delete mode, since any Command
            ' value counts.
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    RoleId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    RoleId = 0
                End Try
                lblRoleId.Text = CStr(RoleId)
                If RoleId <> 0 Then
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    Departments = New FenreNorLibrary.Masters
                    Dim ds As New DataSet

                    ' Expects GetRoleDetails to fill a first table with at least one row;
                    ' RoleName, Description and Permissions are read from row 0.
                    Departments.GetRoleDetails(RoleId, ds)
                    txtRoleName.Text = CStr(ds.Tables(0).Rows(0).Item("RoleName"))
                    txtDescription.Text = CStr(ds.Tables(0).Rows(0).Item("Description"))

                    ' The stored Permissions value has the format written by btnOK_Click.
                    LoadPermissions(CStr(ds.Tables(0).Rows(0).Item("Permissions")))

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking the admin box changes nothing here; the other boxes are only left out at save time
    ''' while it is checked.
    ''' </summary>
    Protected Sub chkMainAdmin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMainAdmin.CheckedChanged
        If chkMainAdmin.Checked = True Then
            Exit Sub
        End If
    End Sub

End Class
