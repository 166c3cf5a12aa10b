' Handles the OK button: it checks the new password against its confirmation and, only if both
' checks pass, changes the session user's password and reports the outcome in ltlMessage.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Data.SqlClient

Imports FenreNorLibrary

Partial Public Class ChangePassword
    Inherits System.Web.UI.Page

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim su As New SystemUsersManagement
        Dim ss As String = ""

        Dim newPassword As String = txtNewPassword.Text
        Dim confirmPassword As String = txtConfirmPassword.Text

        ' Trim is used only for the blank test, so an all-space entry is rejected, but the
        ' untrimmed text is what gets compared and saved.
        If newPassword.Trim = "" Then
            ltlMessage.Text = "Password cannot be blank."
        Else
            If Not newPassword.Equals(confirmPassword) Then
                ltlMessage.Text = "New password and Confirm password are not same."
            Else
                su.ChangePassword(CInt(Session("SystemUserId")), newPassword)
                ltlMessage.Text = "Password changed."
            End If
        End If
    End Sub

End Class
