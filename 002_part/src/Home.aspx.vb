Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Data.SqlClient

Partial Class Home
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A SystemUserId in session marks a logged-in user, and for that user the log-off literal
        ' is emptied.
        If (Session("SystemUserId") IsNot Nothing) Then
            ltlLogOff.Text = ""
        End If
    End Sub

End Class
