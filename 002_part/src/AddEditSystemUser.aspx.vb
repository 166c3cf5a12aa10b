''' <summary>
''' Adds, edits or deletes a system user, with Code and Command in the query string choosing the
''' mode and lblSystemUserId carrying the id between requests. Page_Load binds the role dropdown and
''' company list through LoadDropdowns first, because selecting the stored role and companies needs
''' those items already bound. btnOK_Click reads the id and the button caption to choose add, save
''' or delete. Company access is kept as one string: empty means all companies, otherwise it holds
''' ';'-separated ids that start with "0;". A typed password is encrypted with Encryption64, while a
''' blank password on edit keeps the stored one.
''' </summary>
Public Class AddEdit_AddEditSystemUser
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public SystemUserId As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            LoadDropdowns()
            btnOK.Text = "Add"
            lblSystemUserId.Text = 0
            If Request.QueryString("Code") Is Nothing = False Then
                ' A user cannot open their own record. When the session's LoggedInUserId equals
                ' Code, the button is disabled and loading stops before the id reaches the label.
                If Session("LoggedInUserId") = Request.QueryString("Code") Then
                    ltlMessage.Text = "Cannot edit/delete  self detail."
                    btnOK.Enabled = False
                    Exit Sub
                End If
                Try
                    SystemUserId = Request.QueryString("Code")
                Catch ex As Exception
                    SystemUserId = 0
                End Try
                lblSystemUserId.Text = SystemUserId
                If SystemUserId <> 0 Then
                    If Request.QueryString("Command") Is Nothing = True Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    Dim D As New FenreNorLibrary.SystemUsersManagement
                    Dim DS As DataSet
                    DS = New DataSet
                    D.GetSystemUserDetails(SystemUserId, DS)
                    ' When no table or no row comes back for the id, the page shows a message and
                    ' disables the button instead of reading missing columns.
                    If DS.Tables.Count = 0 OrElse DS.Tables(0).Rows.Count = 0 Then
                        ltlMessage.Text = "System User not found."
                        btnOK.Enabled = False
                        Exit Sub
                    End If
                    txtFullName.Text = DS.Tables(0).Rows(0)("FullName").ToString
                    txtUserName.Text = DS.Tables(0).Rows(0)("UserName").ToString
                    txtEmail.Text = DS.Tables(0).Rows(0)("Email").ToString
                    txtPhone.Text = DS.Tables(0).Rows(0)("Phone").ToString
                    ' This only selects a role because LoadDropdowns already bound drpRole earlier
                    ' in the same load.
                    drpRole.SelectedValue = DS.Tables(0).Rows(0)("RoleId").ToString
                    Dim strComps As String = DS.Tables(0).Rows(0)("CompanyAccess").ToString
                    ' An empty value means access to all companies, which the page shows by
                    ' ticking the checkbox.
                    If strComps = "" Then
                        chkCompanyAccess.Checked = True
                    Else
                        chkCompanyAccess.Checked = False
                        Dim arrComp() As String = strComps.Split(";")
                        Dim i As Integer
                        For i = 0 To lstCompanies.Items.Count - 1
                            ' Matching on ";id;" keeps 1 from matching inside 11. For example,
                            ' with "0;3;7;" the items 3 and 7 are selected but 37 is not. The
                            ' leading "0;" written by btnOK_Click gives the first id the ';' it
                            ' needs in front.
                            If strComps.Contains(";" & lstCompanies.Items(i).Value & ";") Then
                                lstCompanies.Items(i).Selected = True
                            End If
                        Next
                    End If


                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Binds the roles (RoleId/RoleName) and the companies GetCompanies returns for
    ''' Session("SystemUserId") (CompanyId/CompanyName).
    ''' </summary>
    Sub LoadDropdowns()
        Dim sy As New FenreNorLibrary.SystemUsersManagement
        Dim DS As DataSet
        sy.GetRolesList(DS)
        drpRole.DataSource = DS
        drpRole.DataValueField = "RoleId"
        drpRole.DataTextField = "RoleName"
        drpRole.DataBind()

        Dim CO As New FenreNorLibrary.Masters
        Dim DS1 As DataSet
        CO.GetCompanies(DS1, Session("SystemUserId"))
        lstCompanies.DataSource = DS1
        lstCompanies.DataValueField = "CompanyId"
        lstCompanies.DataTextField = "CompanyName"
        lstCompanies.DataBind()
    End Sub

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("~/SystemUsers.aspx")
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim D As New FenreNorLibrary.SystemUsersManagement

        Dim flag As Integer
        flag = 0

        ' The page field is reset with each request, so the id is read back from the label.
        SystemUserId = lblSystemUserId.Text

        If txtUserName.Text.Trim = "" Then
            ltlMessage.Text = "User Name Cannot be Blank"
        Else
            Dim strPwd As String
            ' A typed password is encrypted. When the field is blank on edit, the stored Password
            ' value is reused as fetched, so saving without retyping keeps the old password; on
            ' add the password stays "".
            If txtPassword.Text <> "" Then
                strPwd = FenreNorLibrary.Encryption64.Encrypt(txtPassword.Text, "ENCRYPTION_KEY_PLACEHOLDER")
            Else
                strPwd = ""
                If SystemUserId <> 0 Then
                    Dim DSUser As New DataSet
                    D.GetSystemUserDetails(SystemUserId, DSUser)
                    If DSUser.Tables.Count > 0 AndAlso DSUser.Tables(0).Rows.Count > 0 Then
                        strPwd = DSUser.Tables(0).Rows(0)("Password").ToString
                    End If
                End If
            End If

            Dim strComps As String
            strComps = ""
            If chkCompanyAccess.Checked = True Then
                strComps = ""
            Else

                ' Builds, for example, "0;3;7;" for companies 3 and 7. With none selected the
                ' result is "0;", which is still not empty, so it is read back as restricted
                ' access and not as all companies.
                strComps = "0;"
                Dim i As Integer
                For i = 0 To lstCompanies.Items.Count - 1
                    If lstCompanies.Items(i).Selected = True Then
                        strComps = strComps & lstCompanies.Items(i).Value & ";"
                    End If
                Next
            End If

            If SystemUserId <> 0 Then
                If btnOK.Text.ToLower = "save" Then
                    ' Apostrophes are removed from text fields and each '#' is replaced by fixed
                    ' text. The literal "" and 0 arguments fill AddEditSystemUser parameters this
                    ' page does not edit, and a flag of 1 means the user name is a duplicate.
                    D.AddEditSystemUser(txtUserName.Text.Replace("'", "").Replace("#", "@123456"), strPwd, txtFullName.Text.Replace("'", "").Replace("#", "@123456"), Convert.ToInt32(drpRole.SelectedValue), txtPhone.Text.Replace("'", "").Replace("#", "@123456"), txtEmail.Text.Replace("'", "").Replace("#", "@123456"), strComps, "", "", 0, "", "", SystemUserId, flag)
                    If flag = 1 Then
                        ltlMessage.Text = "Duplicate User name."
                    Else
                        ltlMessage.Text = "System User details saved successfully."
                        btnOK.Enabled = False
                    End If
                Else

                    ' No flag is returned here, so success is reported whenever the call returns.
                    D.DeleteSystemUser(SystemUserId)
                    ltlMessage.Text = "System User deleted successfully."
                    btnOK.Enabled = False

                End If
            Else
                'Add
                flag = 0
                ' This is the same call as the save path, made with SystemUserId 0.
                D.AddEditSystemUser(txtUserName.Text.Replace("'", "").Replace("#", "@123456"), strPwd, txtFullName.Text.Replace("'", "").Replace("#", "@123456"), Convert.ToInt32(drpRole.SelectedValue), txtPhone.Text.Replace("'", "").Replace("#", "@123456"), txtEmail.Text.Replace("'", "").Replace("#", "@123456"), strComps, "", "", 0, "", "", SystemUserId, flag)
                If flag = 1 Then
                    ltlMessage.Text = "Error: Duplicate User name."
                Else
                    ltlMessage.Text = "System User added successfully."
                    btnOK.Enabled = False
                End If
            End If
        End If

    End Sub
End Class
