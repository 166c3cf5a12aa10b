' Stand-in for Obout's Calendar2 date picker: a date text box of its own, or a tie to the page's TextBox named by TextBoxId.
Namespace OboutInc.Calendar2
    Public Class Calendar
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Property TextBoxId As String = ""

        Public Property DateFormat As String = "yyyy-MM-dd"
        Public Property DateFirstMonth As Date = Date.Today
        Private _date As Date

        Protected Overrides Function SaveViewState() As Object
            Return New Object() {MyBase.SaveViewState(), DateFormat, DateFirstMonth, _date}
        End Function

        Protected Overrides Sub LoadViewState(state As Object)
            Dim s = CType(state, Object())
            MyBase.LoadViewState(s(0))
            DateFormat = s(1) : DateFirstMonth = s(2) : _date = s(3)
        End Sub

        ' Tied to a TextBox, the date is that box's text; Date.MinValue is an empty box.
        Public Property SelectedDate As Date
            Get
                Dim b = Box()
                Return If(b Is Nothing, _date, Parse(b.Text))
            End Get
            Set(value As Date)
                _date = value
                Dim b = Box()
                If b IsNot Nothing Then b.Text = Format(value)
            End Set
        End Property

        Private Function Box() As TextBox
            Return If(TextBoxId = "" OrElse NamingContainer Is Nothing, Nothing, TryCast(NamingContainer.FindControl(TextBoxId), TextBox))
        End Function

        Private Function Format(d As Date) As String
            Return If(d = Date.MinValue, "", d.ToString(DateFormat, CultureInfo.InvariantCulture))
        End Function

        Private Function Parse(s As String) As Date
            Dim d As Date
            If Date.TryParseExact(s, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) OrElse Date.TryParse(s, d) Then Return d
            Return Date.MinValue
        End Function

        ''' <summary>
        ''' Draws no calendar here: only its own text box, or nothing when tied to a TextBox.
        ''' Obout's Calendar2 shows a date picker to choose the date from.
        ''' </summary>
        Protected Overrides Sub Render(w As HtmlTextWriter)
            If Box() Is Nothing Then w.Write(String.Format("<input type=""text"" id=""{0}"" name=""{1}"" value=""{2}""{3} />", ClientID, UniqueID, Format(SelectedDate), If(Enabled, "", " disabled=""disabled""")))
        End Sub

        Public Function LoadPostData(key As String, post As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            If Box() Is Nothing Then _date = Parse(post(key))
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub
    End Class
End Namespace
