''' <summary>The site's application class: each session starts with the licence settings the login page checks.</summary>
Public Class Global_asax
    Inherits HttpApplication

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' No licence is installed: the login page's check refuses it.
        Session("LicenseSettings") = New FenreNorLibrary.CustomObjects()
    End Sub

End Class

Namespace ASP
    Public Class global_asax
        Inherits Global.Global_asax
    End Class
End Namespace
