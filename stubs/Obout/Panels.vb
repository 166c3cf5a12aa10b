' Stand-in for Obout's CallbackPanel, Window.Dialog and Flyout2: panels that render their content (a Dialog only when VisibleOnLoad).
Namespace OboutInc
    Public Class CallbackPanel
        Inherits Panel
    End Class
End Namespace

Namespace OboutInc.Window
    Public Class Dialog
        Inherits Panel

        Public Property VisibleOnLoad As Boolean
            Get
                Return If(ViewState("VL"), False)
            End Get
            Set(value As Boolean)
                ViewState("VL") = value
            End Set
        End Property

        Protected Overrides Sub AddAttributesToRender(w As HtmlTextWriter)
            MyBase.AddAttributesToRender(w)
            If Not VisibleOnLoad Then w.AddStyleAttribute(HtmlTextWriterStyle.Display, "none")
        End Sub
    End Class
End Namespace

Namespace OboutInc.Flyout2
    Public Class Flyout
        Inherits Panel
    End Class
End Namespace
