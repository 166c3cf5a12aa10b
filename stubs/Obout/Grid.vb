' Stand-in for Obout's Grid control: an HTML table of the declared Columns bound to a DataSet, DataTable, DataView or list, with paging, tick-box selection, edit and delete.
Namespace Obout.Grid
    Public Enum GridRowType
        DataRow
    End Enum

    Public Class Column
        Inherits Control
        Public Property DataField As String = ""
        Public Property HeaderText As String = ""
        Public Property TemplateId As String = ""
        Public Property [ReadOnly] As Boolean
    End Class

    <ParseChildren(True)>
    Public Class GridTemplate
        Inherits Control
        <PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(GetType(GridTemplateContainer))>
        Public Property Template As ITemplate
    End Class

    ' Container.Value is the column's text; Container.DataItem("X") and Eval("X") read the row's fields.
    Public Class GridTemplateContainer
        Inherits Control
        Implements INamingContainer, IDataItemContainer
        Public ReadOnly Property Value As String
        Public ReadOnly Property DataItem As Object Implements IDataItemContainer.DataItem
        Public ReadOnly Property DataItemIndex As Integer Implements IDataItemContainer.DataItemIndex, IDataItemContainer.DisplayIndex

        Public Sub New(value As String, item As Object, index As Integer)
            Me.Value = value : DataItem = item : DataItemIndex = index
        End Sub
    End Class

    Public Class GridRow
        Inherits TableRow
        Friend Index As Integer
        Friend Values As Hashtable
        Public ReadOnly Property RowType As GridRowType = GridRowType.DataRow

        Public Function ToHashtable() As Hashtable
            Return Values
        End Function
    End Class

    Public Class GridRowEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As GridRow

        Public Sub New(row As GridRow)
            Me.Row = row
        End Sub
    End Class

    Public Class GridRecordEventArgs
        Inherits EventArgs
        Public ReadOnly Property Record As Hashtable

        Public Sub New(record As Hashtable)
            Me.Record = record
        End Sub
    End Class

    <ParseChildren(True)>
    Public Class Grid
        Inherits WebControl
        Implements INamingContainer, IPostBackEventHandler, IPostBackDataHandler

        Private ReadOnly _rows As New List(Of GridRow)
        Private _selected As ArrayList
        Public Property DataSource As Object
        Public Property AllowSelection As Boolean
        Public Property AllowEdit As Boolean
        Public Property AllowDelete As Boolean
        <PersistenceMode(PersistenceMode.InnerProperty)> Public ReadOnly Property Columns As New List(Of Column)
        <PersistenceMode(PersistenceMode.InnerProperty)> Public ReadOnly Property Templates As New List(Of GridTemplate)
        Public Event RowDataBound As EventHandler(Of GridRowEventArgs)
        Public Event UpdateCommand As EventHandler(Of GridRecordEventArgs)
        Public Event DeleteCommand As EventHandler(Of GridRecordEventArgs)

        Public Property AllowPaging As Boolean = True
        Public Property PageSize As Integer = 10
        Private PageIndex As Integer, EditIndex As Integer = -1, Names As String(), Data As New ArrayList, Auto As Boolean

        ' Paging, the edited row and the bound fields and rows live in ViewState, so Rows, SelectedRecords, paging and the commands work on postback.
        Protected Overrides Function SaveViewState() As Object
            Return New Object() {MyBase.SaveViewState(), AllowPaging, PageSize, PageIndex, EditIndex, Names, Data}
        End Function

        Protected Overrides Sub LoadViewState(state As Object)
            Dim s = CType(state, Object())
            MyBase.LoadViewState(s(0))
            AllowPaging = s(1) : PageSize = s(2) : PageIndex = s(3) : EditIndex = s(4) : Names = s(5) : Data = s(6)
        End Sub

        Private ReadOnly Property Paged As Boolean
            Get
                Return AllowPaging AndAlso PageSize > 0
            End Get
        End Property

        ' The rows of the page shown (all rows when paging is off).
        Public ReadOnly Property Rows As List(Of GridRow)
            Get
                EnsureChildControls()
                Return _rows
            End Get
        End Property

        ' The ticked rows of the last postback, each a Hashtable of its fields; Nothing when none is ticked.
        Public ReadOnly Property SelectedRecords As ArrayList
            Get
                Return _selected
            End Get
        End Property

        Public Overrides Sub DataBind()
            If DataSource IsNot Nothing Then Store(DataSource)
            Controls.Clear()
            ClearChildViewState()
            If Names IsNot Nothing Then Build(True)
            ChildControlsCreated = True
        End Sub

        Protected Overrides Sub CreateChildControls()
            If Names IsNot Nothing Then Build(False)
        End Sub

        Private Sub Store(src As Object)
            If TypeOf src Is DataSet Then src = src.Tables(0)
            If TypeOf src Is IListSource Then src = CType(src, IListSource).GetList()
            Dim fields As String() = Nothing, rows As New ArrayList
            For Each item In CType(src, IEnumerable)
                Dim props = TypeDescriptor.GetProperties(item)
                If fields Is Nothing Then fields = (From p As PropertyDescriptor In props Select p.Name).ToArray()
                rows.Add((From n In fields Select Keep(props(n).GetValue(item))).ToArray())
            Next
            Names = If(fields, New String() {})
            Data = rows
        End Sub

        ' ViewState keeps simple values as they are and anything else as its text.
        Private Shared Function Keep(v As Object) As Object
            Return If(v Is Nothing OrElse Type.GetTypeCode(v.GetType()) <> TypeCode.Object, v, v.ToString())
        End Function

        Private Function Record(i As Integer) As Hashtable
            Dim h As New Hashtable(StringComparer.OrdinalIgnoreCase)
            For j = 0 To Names.Length - 1
                h(Names(j)) = Data(i)(j)
            Next
            Return h
        End Function

        Private Sub Build(bind As Boolean)
            Dim tbl As New DataTable, rows = Data, first = 0, last = rows.Count - 1
            ' With no declared columns, one column per field (Obout's AutoGenerateColumns).
            If Auto OrElse Columns.Count = 0 Then
                Auto = True : Columns.Clear()
                Columns.AddRange(From n In Names Select New Column With {.DataField = n, .HeaderText = n})
            End If
            For Each n In Names
                tbl.Columns.Add(n, GetType(Object))
            Next
            For Each r As Object() In rows
                tbl.Rows.Add(r)
            Next
            _rows.Clear()
            If Paged Then
                PageIndex = Math.Min(PageIndex, Math.Max(0, (rows.Count - 1) \ PageSize))
                first = PageIndex * PageSize
                last = Math.Min(last, first + PageSize - 1)
            End If
            For i = first To last
                Dim row As New GridRow With {.Index = i, .Values = Record(i)}
                Controls.Add(row)
                _rows.Add(row)
                ' Cells are filled before they join the row, so that on postback their saved state (RowDataBound's changes) wins.
                For Each col In Columns
                    Dim cell As New TableCell, text = Convert.ToString(row.Values(col.DataField)), c As GridTemplateContainer = Nothing
                    Dim tpl = Templates.Find(Function(t) t.ID = col.TemplateId)
                    If col.TemplateId <> "" AndAlso tpl IsNot Nothing AndAlso tpl.Template IsNot Nothing Then
                        c = New GridTemplateContainer(text, tbl.DefaultView(i), i)
                        tpl.Template.InstantiateIn(c)
                        cell.Controls.Add(c)
                    Else
                        cell.Text = HttpUtility.HtmlEncode(text)
                    End If
                    row.Cells.Add(cell)
                    If bind AndAlso c IsNot Nothing Then c.DataBind()
                Next
                If bind Then RaiseEvent RowDataBound(Me, New GridRowEventArgs(row))
            Next
        End Sub

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Table
            End Get
        End Property

        ''' <summary>
        ''' Writes a plain HTML table whose Edit, Delete and page links post the whole page back.
        ''' Obout's Grid builds its table in client script and by default pages, edits and deletes
        ''' through callbacks.
        ''' </summary>
        Protected Overrides Sub RenderContents(w As HtmlTextWriter)
            EnsureChildControls()
            Dim cmds = AllowEdit OrElse AllowDelete
            w.Write("<tr>" & If(AllowSelection, "<th></th>", ""))
            For Each c In Columns
                If c.Visible Then w.Write("<th>" & c.HeaderText & "</th>")
            Next
            w.Write(If(cmds, "<th></th>", "") & "</tr>")
            For Each r In _rows
                Dim editing = r.Index = EditIndex
                w.Write("<tr>")
                If AllowSelection Then w.Write(String.Format("<td><input type=""checkbox"" name=""{0}"" value=""{1}"" /></td>", UniqueID, r.Index))
                For k = 0 To Columns.Count - 1
                    Dim c = Columns(k)
                    If Not c.Visible Then Continue For
                    If editing AndAlso c.TemplateId = "" AndAlso c.DataField <> "" AndAlso Not c.ReadOnly Then
                        w.Write(String.Format("<td><input name=""{0}${1}"" value=""{2}"" /></td>", UniqueID, k, HttpUtility.HtmlAttributeEncode(Convert.ToString(r.Values(c.DataField)))))
                    Else
                        r.Cells(k).RenderControl(w)
                    End If
                Next
                If cmds Then
                    w.Write("<td>")
                    If editing Then
                        Link(w, "u" & r.Index, "Update")
                        Link(w, "c", "Cancel")
                    Else
                        If AllowEdit Then Link(w, "e" & r.Index, "Edit")
                        If AllowDelete Then Link(w, "d" & r.Index, "Delete")
                    End If
                    w.Write("</td>")
                End If
                w.Write("</tr>")
            Next
            If Paged AndAlso Data.Count > PageSize Then
                w.Write("<tr><td colspan=""" & Columns.Count + 2 & """>")
                For p = 0 To (Data.Count - 1) \ PageSize
                    If p = PageIndex Then w.Write(p + 1 & " ") Else Link(w, "p" & p, (p + 1).ToString())
                Next
                w.Write("</td></tr>")
            End If
        End Sub

        Private Sub Link(w As HtmlTextWriter, arg As String, text As String)
            w.Write(String.Format("<a href=""{0}"">{1}</a> ", Page.ClientScript.GetPostBackClientHyperlink(Me, arg), text))
        End Sub

        ' p<page>: show a page; e<row>/c: edit/cancel; u<row>: UpdateCommand with the posted values; d<row>: DeleteCommand.
        Public Sub RaisePostBackEvent(arg As String) Implements IPostBackEventHandler.RaisePostBackEvent
            Dim i = If(arg.Length > 1, CInt(arg.Substring(1)), -1)
            Select Case arg(0)
                Case "p"c
                    PageIndex = i
                    DataBind()
                Case "e"c, "c"c
                    EditIndex = i
                Case "d"c
                    RaiseEvent DeleteCommand(Me, New GridRecordEventArgs(Record(i)))
                Case "u"c
                    Dim rec = Record(i)
                    For k = 0 To Columns.Count - 1
                        Dim v = Page.Request.Form(UniqueID & "$" & k)
                        If v IsNot Nothing Then rec(Columns(k).DataField) = v
                    Next
                    EditIndex = -1
                    RaiseEvent UpdateCommand(Me, New GridRecordEventArgs(rec))
            End Select
        End Sub

        Public Function LoadPostData(key As String, post As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            _selected = New ArrayList
            For Each s In post(key).Split(","c)
                _selected.Add(Record(CInt(s)))
            Next
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub
    End Class
End Namespace
