' Stand-in for Microsoft's ReportViewer (local mode): Render writes the data sources' rows and the parameters as a plain table, as CSV for "CSV" and as HTML otherwise; it reads no .rdlc.
Namespace Microsoft.Reporting.WebForms
    Public Class ReportViewer
        Public ReadOnly Property LocalReport As New LocalReport
    End Class

    Public Class Warning
    End Class

    Public Class ReportDataSource
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class ReportParameter
        Public ReadOnly Name As String, Value As String

        Public Sub New(ByVal name As String, ByVal value As String)
            Me.Name = name : Me.Value = value
        End Sub
    End Class

    Public Class LocalReport
        Public Property EnableExternalImages As Boolean
        Public Property ReportPath As String
        Public ReadOnly Property DataSources As New List(Of ReportDataSource)
        Private Parameters As New List(Of ReportParameter)

        ''' <summary>
        ''' Appends without checking names against a report definition, where the real LocalReport
        ''' rejects a parameter its report does not define.
        ''' </summary>
        Public Sub SetParameters(ByVal parameters As IEnumerable(Of ReportParameter))
            Me.Parameters.AddRange(parameters)
        End Sub

        ''' <summary>
        ''' Ignores deviceInfo, ReportPath and EnableExternalImages and never warns, where the real
        ''' Render lays out the report definition in the requested format.
        ''' </summary>
        Public Function Render(ByVal format As String, ByVal deviceInfo As String, ByRef mimeType As String, ByRef encoding As String,
                               ByRef fileNameExtension As String, ByRef streams As String(), ByRef warnings As Warning()) As Byte()
            Dim csv As Boolean = String.Equals(format, "CSV", StringComparison.OrdinalIgnoreCase)
            Dim tables As New List(Of List(Of String()))
            tables.Add(Parameters.Select(Function(p) New String() {p.Name, p.Value}).ToList())
            For Each source As ReportDataSource In DataSources
                Dim table As DataTable = source.Value
                Dim rows As New List(Of String()) From {New String() {source.Name}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray()}
                rows.AddRange(table.Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray.Select(AddressOf Text).ToArray()))
                tables.Add(rows)
            Next
            Dim out As New StringBuilder
            For Each rows As List(Of String()) In tables
                If Not csv Then out.Append("<table border=""1"">")
                For Each cells As String() In rows
                    If csv Then
                        out.AppendLine(String.Join(",", cells.Select(Function(c) If(c.IndexOfAny(",""" & vbCrLf) < 0, c, """" & c.Replace("""", """""") & """"))))
                    Else
                        out.Append("<tr>").Append(String.Concat(cells.Select(Function(c) "<td>" & WebUtility.HtmlEncode(c) & "</td>"))).AppendLine("</tr>")
                    End If
                Next
                out.AppendLine(If(csv, "", "</table>"))
            Next
            mimeType = If(csv, "text/csv", "text/html") : fileNameExtension = If(csv, "csv", "html") : encoding = "utf-8"
            streams = New String() {} : warnings = New Warning() {}
            Return New UTF8Encoding(False).GetBytes(If(csv, "", "<html><body>") & out.ToString() & If(csv, "", "</body></html>"))
        End Function

        Private Shared Function Text(ByVal value As Object) As String
            If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
