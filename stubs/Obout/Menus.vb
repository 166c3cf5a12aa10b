' Stand-in for Obout's EasyMenu and SlideMenu: menus of plain links whose chosen item id comes back on postback.
Namespace OboutInc
    Public Class MenuEntry
        Inherits Control
        Public Property Text As String = ""
        Public Property Url As String = ""
        Public Property OnClientClick As String = ""
    End Class

    ' The chosen id travels in a hidden field named after the menu; a link without Url sets it and, when Submit, posts the form. The choice and the added entries live in ViewState.
    Public MustInherit Class PickMenu
        Inherits Control
        Implements IPostBackDataHandler
        Public Property Width As String = ""
        Protected Picked As String = "", Submit As Boolean, Added As New ArrayList
        Protected MustOverride Function Entries() As IEnumerable(Of MenuEntry)

        Protected Overrides Function SaveViewState() As Object
            Return New Object() {Picked, Submit, Added}
        End Function

        Protected Overrides Sub LoadViewState(state As Object)
            Dim s = CType(state, Object())
            Picked = s(0) : Submit = s(1) : Added = s(2)
        End Sub

        ''' <summary>
        ''' Every entry is drawn at once as a link or a heading. Obout's EasyMenu pops up from the
        ''' element it is attached to, and its SlideMenu opens a parent's children only when that
        ''' parent is clicked.
        ''' </summary>
        Protected Overrides Sub Render(w As HtmlTextWriter)
            Dim px = If(IsNumeric(Width), Width & "px", Width)
            w.Write(String.Format("<div id=""{0}""{1}><input type=""hidden"" id=""{0}_v"" name=""{2}"" value=""{3}"" />", ClientID, If(Width = "", "", " style=""width:" & px & """"), UniqueID, HttpUtility.HtmlAttributeEncode(Picked)))
            For Each e In Entries()
                Dim css = If(e.ID = Picked, " class=""selected""", "")
                If TypeOf e Is SlideMenu.Parent Then
                    w.Write(String.Format("<div{0}><b>{1}</b></div>", css, e.Text))
                ElseIf e.Url <> "" Then
                    w.Write(String.Format("<div{0}><a href=""{1}"">{2}</a></div>", css, HttpUtility.HtmlAttributeEncode(e.Url), e.Text))
                Else
                    Dim js = String.Format("{0};var h=document.getElementById('{1}_v');h.value='{2}';{3}return false;", e.OnClientClick, ClientID, e.ID, If(Submit, "h.form.submit();", ""))
                    w.Write(String.Format("<div{0}><a href=""#"" onclick=""{1}"">{2}</a></div>", css, HttpUtility.HtmlAttributeEncode(js), e.Text))
                End If
            Next
            w.Write("</div>")
        End Sub

        Public Function LoadPostData(key As String, post As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Picked = If(post(key), "")
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub
    End Class
End Namespace

Namespace OboutInc.EasyMenu_Pro
    Public Class MenuItem
        Inherits MenuEntry
    End Class

    Public Class EasyMenu
        Inherits PickMenu

        Public Property SelectedItemId As String
            Get
                Return Picked
            End Get
            Set(value As String)
                Picked = value
            End Set
        End Property

        Public Sub New()
            Submit = True
        End Sub

        Protected Overrides Function Entries() As IEnumerable(Of MenuEntry)
            Return Controls.OfType(Of MenuItem)()
        End Function

        Public Sub RemoveItemByID(id As String)
            Controls.Remove(Controls.OfType(Of MenuItem).FirstOrDefault(Function(m) m.ID = id))
        End Sub
    End Class
End Namespace

Namespace OboutInc.SlideMenu
    Public Class Parent
        Inherits MenuEntry
    End Class

    Public Class Child
        Inherits MenuEntry
    End Class

    ' Parents head the Child entries that follow them, declared in markup or added by AddParent/AddChild.
    Public Class SlideMenu
        Inherits PickMenu
        ''' <summary>
        ''' Kept but never read, so no skin is loaded here. Obout's SlideMenu takes its look from
        ''' the styles in this folder.
        ''' </summary>
        Public Property StyleFolder As String = ""

        Public Property AutoPostBack As Boolean
            Get
                Return Submit
            End Get
            Set(value As Boolean)
                Submit = value
            End Set
        End Property

        Public Property SelectedId As String
            Get
                Return Picked
            End Get
            Set(value As String)
                Picked = value
            End Set
        End Property

        Public Sub AddParent(id As String, text As String)
            Added.Add(New String() {"P", id, text})
        End Sub

        Public Sub AddChild(id As String, text As String)
            Added.Add(New String() {"C", id, text})
        End Sub

        Protected Overrides Function Entries() As IEnumerable(Of MenuEntry)
            Return Controls.OfType(Of MenuEntry).Concat(From a As String() In Added Select If(a(0) = "P", New Parent With {.ID = a(1), .Text = a(2)}, CType(New Child With {.ID = a(1), .Text = a(2)}, MenuEntry)))
        End Function
    End Class
End Namespace
