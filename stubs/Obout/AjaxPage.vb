' Stand-in for Obout's oboutAJAXPage: a Page whose public methods the browser calls with ob_post('Method'), and whose timers call one after their interval.
Namespace OboutInc
    Public Class oboutAJAXPage
        Inherits Page

        Private ReadOnly Property Posted As Boolean
            Get
                Return IsPostBack AndAlso Request.Form("__EVENTTARGET") = "ob_post"
            End Get
        End Property

        ' An ob_post request counts as a callback, the request on which the pages refresh their data.
        Public Shadows ReadOnly Property IsCallback As Boolean
            Get
                Return MyBase.IsCallback OrElse Posted
            End Get
        End Property

        Private ReadOnly Property Timers As Hashtable
            Get
                If ViewState("OT") Is Nothing Then ViewState("OT") = New Hashtable
                Return ViewState("OT")
            End Get
        End Property

        ' The timer stays on, posting serverMethod every interval ms, until CancelTimer; clientFunction is not called.
        Public Sub CreateTimer(name As String, serverMethod As String, clientFunction As String, interval As Integer)
            Timers(name) = New Pair(serverMethod, interval)
        End Sub

        Public Sub CancelTimer(name As String)
            Timers.Remove(name)
        End Sub

        ' Runs the posted method after the page's Load handlers; only parameterless public methods the page itself declares.
        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            If Not Posted Then Return
            Dim m = [GetType]().GetMethod(Request.Form("__EVENTARGUMENT"), BindingFlags.Public Or BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing)
            If m IsNot Nothing AndAlso m.DeclaringType.IsSubclassOf(GetType(oboutAJAXPage)) Then m.Invoke(Me, Nothing)
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            ClientScript.GetPostBackEventReference(Me, "")
            Dim js = "function ob_post(m){__doPostBack('ob_post',m);}"
            For Each t As DictionaryEntry In Timers
                js &= String.Format("setTimeout(function(){{ob_post('{0}');}},{1});", t.Value.First, t.Value.Second)
            Next
            ClientScript.RegisterStartupScript(GetType(oboutAJAXPage), "ob_post", js, True)
        End Sub
    End Class
End Namespace
