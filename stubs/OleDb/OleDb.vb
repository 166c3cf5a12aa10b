' Stand-in for System.Data.OleDb with the Jet/ACE providers: reads CSV files itself (text driver, HDR) and Excel sheets through ExcelDataReader.
Imports System.Data.Common
Imports System.IO
Imports ExcelDataReader
Imports Microsoft.VisualBasic.FileIO

Namespace Global.System.Data.OleDb

    Public Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public Property Provider As String
            Get
                Return Me("Provider")
            End Get
            Set(value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return Me("Data Source")
            End Get
            Set(value As String)
                Me("Data Source") = value
            End Set
        End Property
    End Class

    Public Class OleDbConnection
        Public Property ConnectionString As String

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ' As the provider does on opening: only Jet/ACE is stood in for, and the Data Source (a workbook, a text folder or an Access file) must exist.
        Public Sub Open()
            Dim b As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim provider As String = b("Provider"), source As String = b("Data Source")
            If Not provider.StartsWith("Microsoft.Jet.OLEDB.", StringComparison.OrdinalIgnoreCase) AndAlso Not provider.StartsWith("Microsoft.ACE.OLEDB.", StringComparison.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("The '" & provider & "' provider is not registered on the local machine.")
            End If
            If Not File.Exists(source) AndAlso Not Directory.Exists(source) Then Throw New FileNotFoundException("Could not find file '" & source & "'.")
        End Sub

        ''' <summary>
        ''' Close does nothing here, since this class holds no open connection and Read opens the
        ''' file afresh on each Fill.
        ''' </summary>
        Public Sub Close()
        End Sub

        ' "select * from [name]": with the text driver the name is a file in the Data Source folder, else a sheet ("Sheet$") of the Data Source workbook.
        Friend Sub Read(sql As String, table As DataTable)
            Dim b As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim source As String = b("Data Source"), ext As String = b("Extended Properties")
            Dim name = Text.RegularExpressions.Regex.Match(sql, "\[(.*)\]").Groups(1).Value
            Dim rows As New List(Of Object())
            If ext.StartsWith("text", StringComparison.OrdinalIgnoreCase) Then
                Using p As New TextFieldParser(Path.Combine(source, name)) With {.Delimiters = {","}}
                    Do Until p.EndOfData
                        rows.Add(p.ReadFields())
                    Loop
                End Using
            Else
                Using s = File.OpenRead(source), r = ExcelReaderFactory.CreateReader(s)
                    Do Until r.Name & "$" = name
                        If Not r.NextResult() Then Throw New InvalidDataException("Could not find the object '" & name & "'.")
                    Loop
                    Do While r.Read()
                        Dim v(r.FieldCount - 1) As Object
                        r.GetValues(v)
                        rows.Add(v)
                    Loop
                End Using
            End If
            Dim hdr = rows.Count > 0 AndAlso ext.IndexOf("HDR=No", StringComparison.OrdinalIgnoreCase) < 0
            For i = 0 To If(rows.Count = 0, 0, rows.Max(Function(r) r.Length)) - 1
                Dim head = If(hdr AndAlso i < rows(0).Length, Convert.ToString(rows(0)(i)), "")
                ' Every column is typed Object here, while the Jet and ACE providers give columns
                ' typed from the data they read.
                table.Columns.Add(If(head = "", "F" & (i + 1), head), GetType(Object))
            Next
            For Each r In rows.Skip(If(hdr, 1, 0))
                table.Rows.Add(r.Select(Function(v) If(v Is Nothing OrElse "".Equals(v), DBNull.Value, v)).ToArray())
            Next
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public Property CommandType As CommandType
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand
        Public ReadOnly Property TableMappings As New DataTableMappingCollection

        Public Sub New()
        End Sub

        Public Sub New(selectCommandText As String, connection As OleDbConnection)
            SelectCommand = New OleDbCommand With {.CommandText = selectCommandText, .Connection = connection}
        End Sub

        ''' <summary>
        ''' Returns the table's whole row count, where the real adapter returns only the rows this
        ''' Fill added or refreshed, and TableMappings is ignored.
        ''' </summary>
        Public Function Fill(dataTable As DataTable) As Integer
            SelectCommand.Connection.Read(SelectCommand.CommandText, dataTable)
            Return dataTable.Rows.Count
        End Function

        Public Function Fill(dataSet As DataSet) As Integer
            Return Fill(dataSet.Tables.Add("Table"))
        End Function
    End Class

End Namespace
