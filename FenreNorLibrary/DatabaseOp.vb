''' <summary>Opens the database that DBConfig's db.dat names and runs the library's SQL on it.</summary>
Public Class DatabaseOp

    ' The key DBConfig's DBSettings1 encrypts the password in db.dat with.
    Private Const ConfigKey As String = "YOUR_ENCRYPTION_KEY"

    Public Shared Function ConnectionString() As String
        Dim ConnectionParms As String() = File.ReadAllLines(AppDomain.CurrentDomain.BaseDirectory + "\db.dat")
        Return "DRIVER={MySQL ODBC 5.3 ANSI Driver}; SERVER=" & ConnectionParms(1) & ";Port=3306;DATABASE=" & ConnectionParms(5) &
            ";USER=" & ConnectionParms(3) & ";PASSWORD=" & Encryption64.Decrypt(ConnectionParms(4), ConfigKey) & ";"
    End Function

    Public Shared Function Open() As OdbcConnection
        Dim con As New OdbcConnection(ConnectionString())
        con.Open()
        Return con
    End Function

    Private Shared Function Command(ByVal con As OdbcConnection, ByVal sql As String, ByVal args() As Object) As OdbcCommand
        Dim cmd As New OdbcCommand(sql, con)
        For Each a As Object In args
            cmd.Parameters.AddWithValue("p" & cmd.Parameters.Count, If(a Is Nothing, DBNull.Value, a))
        Next
        Return cmd
    End Function

    ''' <summary>Fills ds (made when Nothing) with the rows of sql, its ? markers taking args in order.</summary>
    Public Shared Sub Fill(ByRef ds As DataSet, ByVal sql As String, ByVal ParamArray args() As Object)
        If ds Is Nothing Then ds = New DataSet
        Using con As OdbcConnection = Open()
            Dim objAdapter As New OdbcDataAdapter(Command(con, sql, args))
            objAdapter.Fill(ds)
        End Using
    End Sub

    Public Shared Function Execute(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        Using con As OdbcConnection = Open()
            Return Command(con, sql, args).ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Runs an INSERT and returns the id it made.</summary>
    Public Shared Function Insert(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        Using con As OdbcConnection = Open()
            Command(con, sql, args).ExecuteNonQuery()
            Return CInt(New OdbcCommand("SELECT LAST_INSERT_ID()", con).ExecuteScalar())
        End Using
    End Function

    Public Shared Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using con As OdbcConnection = Open()
            Return Command(con, sql, args).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Turns the Access-style date literals (#yyyy-MM-dd#, #yyyy/MM/dd#, #MM/dd/yyyy#) of a filter the pages build into MariaDB's quoted dates.</summary>
    Public Shared Function Filter(ByVal fragment As String) As String
        If fragment Is Nothing Then Return ""
        fragment = Regex.Replace(fragment, "#(\d{1,2})/(\d{1,2})/(\d{4})", "#$3-$1-$2")
        Return Regex.Replace(fragment, "#([0-9/\- :]+)#", Function(m) "'" & m.Groups(1).Value.Replace("/", "-") & "'")
    End Function

End Class
