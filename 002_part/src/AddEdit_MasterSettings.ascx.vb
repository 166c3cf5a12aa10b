Imports FenreNorLibrary

Partial Class AddEdit_MasterSettings
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Both recognised MenuType values give the same result, hiding the employee row and showing
    ''' the settings menu; any other value, including a missing one, leaves both controls as the
    ''' markup declares them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim MenuType As String = ""
        Try
            MenuType = Request.QueryString("MenuType")
        Catch ex As Exception
            MenuType = ""
        End Try

        If MenuType = "DefaultShifts" Then
            trEmployee.Visible = False
            EasymenuMasterSettings.Visible = True
        ElseIf MenuType = "DefaultAttRules" Then
            trEmployee.Visible = False
            EasymenuMasterSettings.Visible = True
        End If

    End Sub

End Class
