''' <summary>The terminals: devices, the users they hold, the operations queued for them, their punches and the backed-up punches.</summary>
Public Class DeviceManagement

    ''' <summary>
    ''' The one column list serves both as the select list of every device query and, through
    ''' SortColumns, as the set of names GetDeviceList accepts for sorting, so a column added here
    ''' becomes selectable and sortable at once.
    ''' </summary>
    Private Const DeviceColumns As String = "DeviceId, DeviceName, IPAddress, SerialNumber, CommPassword, Location, Direction, PingDelay, TransactionTimestamp, UserTimestamp, DeleteTimestamp, IsAttendance, TimeZoneDiffMins, LastPingTime"
    ''' <summary>
    ''' Split leaves a leading space on every name after the first, so the trim is what lets a name
    ''' such as "IPAddress" match.
    ''' </summary>
    Private Shared ReadOnly SortColumns As String() = DeviceColumns.Split(","c).Select(Function(c) c.Trim()).ToArray()

    ''' <summary>
    ''' Zero or a negative count adds no clause, so the query returns every row; 25 gives " LIMIT
    ''' 25".
    ''' </summary>
    Private Shared Function Limit(ByVal count As Integer) As String
        Return If(count > 0, " LIMIT " & count, "")
    End Function

    ''' <summary>
    ''' Rows with an empty Location are left out, and DISTINCT gives each location once.
    ''' </summary>
    Public Sub GetLocation(ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT DISTINCT Location AS LOCATION FROM Devices WHERE Location <> '' ORDER BY Location")
    End Sub

    ''' <summary>Devices whose name holds DeviceName, at Location (all when ""), sorted by SortBy (a device column) and SortDir, the first RecordCount (all when 0).</summary>
    Public Sub GetDeviceList(ByRef ds As DataSet, ByVal RecordCount As Integer, ByVal SortBy As String, ByVal SortDir As String, ByVal DeviceName As String,
                             ByVal GisZone As String, ByVal SortByText As String, ByVal Location As String)
        ' A SortBy that is not a device column (compared without case) falls back to DeviceName,
        ' so only a known name reaches ORDER BY; SortDir "desc" in any case sorts descending and
        ' any other value ascending, e.g. "location" and "Desc" give "location DESC".
        Dim order = If(SortColumns.Contains(SortBy, StringComparer.OrdinalIgnoreCase), SortBy, "DeviceName") & If(SortDir.ToUpper() = "DESC", " DESC", "")
        ' Location goes in twice because each ? takes the next argument in order; an empty
        ' Location turns its test off, and an empty DeviceName matches every name through LIKE
        ' '%%'.
        DatabaseOp.Fill(ds, "SELECT " & DeviceColumns & " FROM Devices WHERE DeviceName LIKE CONCAT('%', ?, '%') AND (? = '' OR Location = ?) ORDER BY " & order & Limit(RecordCount),
                        DeviceName, Location, Location)
    End Sub

    ''' <summary>
    ''' PageNumber counts from 1: PageSize 20 and PageNumber 3 give OFFSET 40, and a PageNumber of 0
    ''' or less is read as the first page. TotalRecords counts the same WHERE as the page, so
    ''' callers can work out the number of pages.
    ''' </summary>
    Public Sub GetDeviceListWithPaging(ByRef ds As DataSet, ByVal DeviceName As String, ByVal Location As String, ByVal PageSize As Integer, ByVal PageNumber As Integer, ByRef TotalRecords As Integer)
        Const where As String = " FROM Devices WHERE DeviceName LIKE CONCAT('%', ?, '%') AND (? = '' OR Location = ?)"
        TotalRecords = CInt(DatabaseOp.Scalar("SELECT COUNT(*)" & where, DeviceName, Location, Location))
        DatabaseOp.Fill(ds, "SELECT " & DeviceColumns & where & " ORDER BY DeviceName LIMIT ? OFFSET ?", DeviceName, Location, Location, PageSize, Math.Max(0, PageNumber - 1) * PageSize)
    End Sub

    Public Sub GetDeviceDetails(ByVal DeviceId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT " & DeviceColumns & " FROM Devices WHERE DeviceId = ?", DeviceId)
    End Sub

    ''' <summary>
    ''' Looks a device up by serial instead of id; an unknown serial leaves an empty table.
    ''' </summary>
    Public Sub GetDeviceDetails(ByVal SerialNumber As String, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT " & DeviceColumns & " FROM Devices WHERE SerialNumber = ?", SerialNumber)
    End Sub

    ' Dup 1: another device has the serial; 2: another has the IP address.
    Private Shared Function Duplicate(ByVal DeviceId As Integer, ByVal SerialNumber As String, ByVal IpAddress As String) As Integer
        ' The serial is checked first, so a device clashing on both serial and IP reports 1.
        ' Passing a device's own id leaves its row out of the count; AddDevice passes 0.
        If CInt(DatabaseOp.Scalar("SELECT COUNT(*) FROM Devices WHERE SerialNumber = ? AND DeviceId <> ?", SerialNumber, DeviceId)) > 0 Then Return 1
        ' An empty IP address is never counted as a clash.
        If IpAddress <> "" AndAlso CInt(DatabaseOp.Scalar("SELECT COUNT(*) FROM Devices WHERE IPAddress = ? AND DeviceId <> ?", IpAddress, DeviceId)) > 0 Then Return 2
        Return 0
    End Function

    Public Sub AddDevice(ByVal DeviceName As String, ByVal IpAddress As String, ByVal CommPassword As String, ByVal Location As String, ByVal SerialNumber As String, ByVal Direction As String,
                         ByVal IsAttendance As Integer, ByVal TransactionTimestamp As Date, ByVal UserTimestamp As Date, ByVal DeleteTimestamp As Date, ByVal PingDelay As Integer,
                         ByVal TimeZoneDiffMins As Integer, ByRef DeviceId As Integer, ByRef DupStatus As Integer)
        ' On a clash nothing is written and DeviceId keeps whatever the caller passed in.
        DupStatus = Duplicate(0, SerialNumber, IpAddress)
        If DupStatus <> 0 Then Return
        ' Insert reads LAST_INSERT_ID on the same connection, so DeviceId receives the new row's
        ' key.
        DeviceId = DatabaseOp.Insert("INSERT INTO Devices (DeviceName, IPAddress, CommPassword, Location, SerialNumber, Direction, IsAttendance, TransactionTimestamp, UserTimestamp, DeleteTimestamp, PingDelay, TimeZoneDiffMins) " &
            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", DeviceName, IpAddress, CommPassword, Location, SerialNumber, Direction, IsAttendance, TransactionTimestamp, UserTimestamp, DeleteTimestamp, PingDelay, TimeZoneDiffMins)
    End Sub

    Public Sub EditDeviceForWeb(ByVal DeviceId As Integer, ByVal DeviceName As String, ByVal IpAddress As String, ByVal CommPassword As String, ByVal Location As String, ByVal SerialNumber As String,
                                ByVal Direction As String, ByVal IsAttendance As Integer, ByVal TransactionTimestamp As Date, ByVal UserTimestamp As Date, ByVal DeleteTimestamp As Date,
                                ByVal PingDelay As Integer, ByVal TimeZoneDiffMins As Integer, ByRef DupStatus As Integer)
        ' Keeping a device's own serial or IP is allowed, since its own row is excluded from the
        ' check.
        DupStatus = Duplicate(DeviceId, SerialNumber, IpAddress)
        If DupStatus <> 0 Then Return
        DatabaseOp.Execute("UPDATE Devices SET DeviceName = ?, IPAddress = ?, CommPassword = ?, Location = ?, SerialNumber = ?, Direction = ?, IsAttendance = ?, TransactionTimestamp = ?, " &
            "UserTimestamp = ?, DeleteTimestamp = ?, PingDelay = ?, TimeZoneDiffMins = ? WHERE DeviceId = ?", DeviceName, IpAddress, CommPassword, Location, SerialNumber, Direction, IsAttendance,
            TransactionTimestamp, UserTimestamp, DeleteTimestamp, PingDelay, TimeZoneDiffMins, DeviceId)
    End Sub

    Public Sub DeleteDevice(ByVal DeviceId As Integer)
        ' The device's queued operations and stored users are deleted before the device row
        ' itself.
        For Each t In {"DeviceOperations", "DeviceUsers", "Devices"}
            DatabaseOp.Execute("DELETE FROM " & t & " WHERE DeviceId = ?", DeviceId)
        Next
    End Sub

    Public Sub SetLastPingTime(ByVal DeviceId As Integer)
        ' NOW() takes the database server's clock, not this machine's.
        DatabaseOp.Execute("UPDATE Devices SET LastPingTime = NOW() WHERE DeviceId = ?", DeviceId)
    End Sub

    Private Shared Sub SetTimestamp(ByVal column As String, ByVal key As String, ByVal value As Object, ByVal ts As Date)
        ' Column and key names are spliced into the SQL and only the values are markers; the
        ' timestamp comes first to match the SET marker.
        DatabaseOp.Execute("UPDATE Devices SET " & column & " = ? WHERE " & key & " = ?", ts, value)
    End Sub

    Public Sub SetTransactionTimeStamp(ByVal DeviceId As Integer, ByVal Timestamp As Date)
        SetTimestamp("TransactionTimestamp", "DeviceId", DeviceId, Timestamp)
    End Sub

    Public Sub SetTransactionTimeStampBySNo(ByVal SerialNumber As String, ByVal Timestamp As Date)
        SetTimestamp("TransactionTimestamp", "SerialNumber", SerialNumber, Timestamp)
    End Sub

    Public Sub SetUserTimeStampBySNo(ByVal SerialNumber As String, ByVal Timestamp As Date)
        SetTimestamp("UserTimestamp", "SerialNumber", SerialNumber, Timestamp)
    End Sub

    Public Sub SetDeleteTimeStamp(ByVal DeviceId As Integer, ByVal Timestamp As Date)
        SetTimestamp("DeleteTimestamp", "DeviceId", DeviceId, Timestamp)
    End Sub

    ''' <summary>The records of a batch a terminal sent (Key=Value lines, each record starting at UserId=), and the device whose serial the pages put in the batch name "X_yyyy_MM_dd_HH_mm_ss_Serial_yyyy_MM_dd_HH_mm_ss_fffffff".</summary>
    Private Shared Function Batch(ByVal TableName As String, ByVal Body As String, ByRef Device As DataRow) As List(Of Dictionary(Of String, String))
        ' Splitting the sample name on "_" gives seven leading parts (X and six stamp fields) and
        ' seven trailing ones, so the serial starts at part 7 and spans Length - 14 parts; a
        ' serial holding underscores is joined back, e.g. 16 parts give parts 7 and 8 joined as
        ' one serial.
        Dim parts = TableName.Split("_"c), ds As DataSet = Nothing
        DatabaseOp.Fill(ds, "SELECT DeviceId, IsAttendance FROM Devices WHERE SerialNumber = ?", String.Join("_", parts, 7, parts.Length - 14))
        ' A batch from an unregistered serial stores nothing and throws instead.
        If ds.Tables(0).Rows.Count = 0 Then Throw New ArgumentException("Device not found")
        Device = ds.Tables(0).Rows(0)
        Dim records As New List(Of Dictionary(Of String, String))
        ' Splitting on both CR and LF with empty entries removed accepts CRLF, LF or CR line ends.
        For Each line In Body.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim i = line.IndexOf("="c)
            ' Lines without "=" or starting with it are skipped.
            If i <= 0 Then Continue For
            Dim key = line.Substring(0, i).Trim()
            ' Every UserId line opens a new record; keys before the first UserId go into a first
            ' record of their own, and a key repeated within a record keeps its last value.
            If key = "UserId" OrElse records.Count = 0 Then records.Add(New Dictionary(Of String, String))
            records.Last()(key) = line.Substring(i + 1).Trim()
        Next
        Return records
    End Function

    Private Shared Function Field(ByVal r As Dictionary(Of String, String), ByVal key As String) As String
        ' A missing key gives "" rather than throwing.
        Return If(r.ContainsKey(key), r(key), "")
    End Function

    ''' <summary>Stores a terminal's uploaded punches (UserId, TDate, FunCode, Value).</summary>
    Public Sub AddTransactionToDB(ByVal TableName As String, ByVal Body As String)
        Dim dev As DataRow = Nothing
        For Each r In Batch(TableName, Body, dev)
            ' Each punch takes the id and attendance flag of the batch's device and the moment of
            ' storing as its download date; CDate throws on a missing or unreadable TDate, which
            ' stops the loop with the punches before it already stored.
            AddDeviceLog(Field(r, "UserId"), CInt(dev("DeviceId")), CDate(Field(r, "TDate")), Field(r, "FunCode"), Now, 0, CInt(dev("IsAttendance")), 0, 0, Field(r, "Value"))
        Next
    End Sub

    ''' <summary>Stores the users a terminal uploaded (UserId, UserName, Card, FpCount, FaceCount, AuthMode).</summary>
    Public Sub AddUsersToDB(ByVal TableName As String, ByVal Body As String)
        Dim dev As DataRow = Nothing
        For Each r In Batch(TableName, Body, dev)
            ' REPLACE INTO deletes and rewrites a row that clashes on a unique key of DeviceUsers,
            ' so a re-sent user overwrites its earlier copy; Val turns an empty or non-numeric
            ' count into 0.
            DatabaseOp.Execute("REPLACE INTO DeviceUsers (DeviceId, UserId, UserName, Card, FpCount, FaceCount, AuthMode, UpdatedDate) VALUES (?, ?, ?, ?, ?, ?, ?, NOW())", dev("DeviceId"),
                Field(r, "UserId"), Field(r, "UserName"), Field(r, "Card"), Val(Field(r, "FpCount")), Val(Field(r, "FaceCount")), Field(r, "AuthMode"))
        Next
    End Sub

    Public Sub GetDeviceUserList(ByVal DeviceId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT UserId, UserName, Card, FpCount, FaceCount, AuthMode, UpdatedDate FROM DeviceUsers WHERE DeviceId = ? ORDER BY UserId", DeviceId)
    End Sub

    ''' <summary>Drops the device's users missing from UserIds, the list the terminal still holds; Count is how many went.</summary>
    Public Sub SynscUsers(ByVal DeviceId As Integer, ByVal UserIds As List(Of String), ByRef Count As Integer, ByVal SystemUserId As Object)
        Dim ds As DataSet = Nothing
        DatabaseOp.Fill(ds, "SELECT UserId FROM DeviceUsers WHERE DeviceId = ?", DeviceId)
        Count = 0
        For Each r As DataRow In ds.Tables(0).Rows
            ' The match is exact and case-sensitive; an empty UserIds list removes all the
            ' device's users, and Count adds up the rows each DELETE affected.
            If Not UserIds.Contains(r("UserId").ToString()) Then Count += DatabaseOp.Execute("DELETE FROM DeviceUsers WHERE DeviceId = ? AND UserId = ?", DeviceId, r("UserId"))
        Next
    End Sub

    ''' <summary>A punch (DeviceLogs); the same user, device and time is stored once.</summary>
    Public Sub AddDeviceLog(ByVal UserId As String, ByVal DeviceId As Integer, ByVal LogDate As Date, ByVal FunctionCode As String, ByVal DownloadDate As Date, ByVal IsManual As Integer,
                            ByVal IsAttendance As Integer, ByVal FingerId As Integer, ByVal UserNumber As Integer, ByVal Value As String)
        ' The NOT EXISTS check and the insert are one statement, and the three key values are
        ' passed a second time for the subquery's markers; a repeated punch leaves the table
        ' unchanged and raises no error.
        DatabaseOp.Execute("INSERT INTO DeviceLogs (DeviceId, UserId, LogDate, FunctionCode, DownloadDate, IsManual) SELECT ?, ?, ?, ?, ?, ? FROM DUAL " &
            "WHERE NOT EXISTS (SELECT 1 FROM DeviceLogs WHERE DeviceId = ? AND UserId = ? AND LogDate = ?)", DeviceId, UserId, LogDate, FunctionCode, DownloadDate, IsManual, DeviceId, UserId, LogDate)
    End Sub

    ''' <summary>Punches of DeviceId (all when 0) at Location (all when ""), newest first, the first RecordCount.</summary>
    Public Sub GetDeviceLogList(ByRef ds As DataSet, ByVal DeviceId As Integer, ByVal EmployeeId As String, ByVal RecordCount As Integer, ByVal Exact As Boolean, ByVal Location As String)
        ' DeviceId and Location each fill two markers; LEFT JOIN keeps punches whose device or
        ' employee row is missing, with empty names.
        DatabaseOp.Fill(ds, "SELECT l.DeviceLogId, l.UserId, e.EmployeeName, d.DeviceName, l.LogDate, l.FunctionCode, l.DownloadDate FROM DeviceLogs l " &
            "LEFT JOIN Devices d ON d.DeviceId = l.DeviceId LEFT JOIN Employees e ON e.EmployeeId = l.UserId WHERE (? = 0 OR l.DeviceId = ?) AND (? = '' OR d.Location = ?) " &
            "ORDER BY l.LogDate DESC" & Limit(RecordCount), DeviceId, DeviceId, Location, Location)
    End Sub

    ''' <summary>The day's punches with device and employee name, in time order.</summary>
    Public Sub GetDeviceLogsForXML(ByRef ds As DataSet, ByVal Day As Date)
        ' The range runs from midnight of Day up to but not including the next midnight, so Day's
        ' time part is dropped and every punch on that day is included.
        DatabaseOp.Fill(ds, "SELECT l.UserId, d.DeviceName, e.EmployeeName, l.LogDate FROM DeviceLogs l LEFT JOIN Devices d ON d.DeviceId = l.DeviceId " &
            "LEFT JOIN Employees e ON e.EmployeeId = l.UserId WHERE l.LogDate >= ? AND l.LogDate < ? ORDER BY l.LogDate", Day.Date, Day.Date.AddDays(1))
    End Sub

    Public Sub GetDeviceOperationList(ByRef ds As DataSet, ByVal DeviceId As Integer, ByVal RecordCount As Integer, ByVal Location As String)
        ' The inner join drops operations whose device row no longer exists; the newest operation
        ' comes first.
        DatabaseOp.Fill(ds, "SELECT o.OpId, o.DeviceId, d.DeviceName, o.OpName, o.OpStatus, o.CreatedDate, o.UpdatedDate FROM DeviceOperations o JOIN Devices d ON d.DeviceId = o.DeviceId " &
            "WHERE (? = 0 OR o.DeviceId = ?) AND (? = '' OR d.Location = ?) ORDER BY o.OpId DESC" & Limit(RecordCount), DeviceId, DeviceId, Location, Location)
    End Sub

    Public Sub GetDeviceOperationDetails(ByVal OpId As Integer, ByRef ds As DataSet)
        DatabaseOp.Fill(ds, "SELECT OpId, DeviceId, OpName, OpValue, OpStatus, CreatedDate FROM DeviceOperations WHERE OpId = ?", OpId)
    End Sub

    ''' <summary>Queues an operation as Pending; AffectedRows is 1.</summary>
    Public Sub AddDeviceOperation(ByVal OpName As String, ByVal DeviceId As Integer, ByVal OpValue As String, ByRef OperationId As Integer, ByRef AffectedRows As Integer)
        ' A new operation always starts as Pending, the status GetPendingDeviceOperation looks
        ' for.
        OperationId = DatabaseOp.Insert("INSERT INTO DeviceOperations (DeviceId, OpName, OpValue, OpStatus, CreatedDate) VALUES (?, ?, ?, 'Pending', NOW())", DeviceId, OpName, OpValue)
        ' Insert returns the new id rather than a row count, so the count is fixed here.
        AffectedRows = 1
    End Sub

    Public Sub EditDeviceOperation(ByVal OpId As Integer, ByVal OpName As String, ByVal DeviceId As Integer, ByVal OpValue As String, ByVal OpStatus As String, ByRef AffectedRows As Integer)
        ' AffectedRows is 0 when no operation has that OpId.
        AffectedRows = DatabaseOp.Execute("UPDATE DeviceOperations SET OpName = ?, DeviceId = ?, OpValue = ?, OpStatus = ?, UpdatedDate = NOW() WHERE OpId = ?", OpName, DeviceId, OpValue, OpStatus, OpId)
    End Sub

    Public Sub DeleteDeviceOperation(ByVal OpId As Integer)
        DatabaseOp.Execute("DELETE FROM DeviceOperations WHERE OpId = ?", OpId)
    End Sub

    Public Sub GetPendingDeviceOperation(ByVal DeviceId As Integer, ByRef ds As DataSet)
        ' Ascending OpId hands a device its operations in the order they were queued.
        DatabaseOp.Fill(ds, "SELECT OpId, OpName, OpValue FROM DeviceOperations WHERE DeviceId = ? AND OpStatus = 'Pending' ORDER BY OpId", DeviceId)
    End Sub

    Public Sub UpdateDeviceOperationStatus(ByVal OpId As Integer, ByVal Status As String)
        ' Any status other than 'Pending' takes the operation out of GetPendingDeviceOperation.
        DatabaseOp.Execute("UPDATE DeviceOperations SET OpStatus = ?, UpdatedDate = NOW() WHERE OpId = ?", Status, OpId)
    End Sub

    ' The punches of a table between two days (both whole), with the device's attendance flag and direction.
    Private Shared Sub GetLogs(ByVal table As String, ByVal FromDate As String, ByVal ToDate As String, ByRef ds As DataSet)
        ' BackupLogs keeps each punch's attendance flag and direction itself; for DeviceLogs they
        ' come from the device, with 1 and '' when the device row is gone.
        Dim own = table = "BackupLogs"
        ' ToDate is whole: "< DATE(?) + INTERVAL 1 DAY" takes every time on the last day, and DATE
        ' drops any time part in FromDate.
        DatabaseOp.Fill(ds, "SELECT l.UserId, l.LogDate, l.DownloadDate, l.FunctionCode, l.DeviceId, l.IsManual, " & If(own, "l.IsAttendance", "COALESCE(d.IsAttendance, 1)") & " AS IsAttendance, " &
            "l.AuthenticationMode, " & If(own, "l.Direction", "COALESCE(d.Direction, '')") & " AS Direction FROM " & table & " l LEFT JOIN Devices d ON d.DeviceId = l.DeviceId " &
            "WHERE l.LogDate >= DATE(?) AND l.LogDate < DATE(?) + INTERVAL 1 DAY ORDER BY l.LogDate", FromDate, ToDate)
    End Sub

    Public Sub GetDeviceLogs(ByVal FromDate As String, ByVal ToDate As String, ByRef ds As DataSet)
        GetLogs("DeviceLogs", FromDate, ToDate, ds)
    End Sub

    Public Sub GetBackupLogs(ByVal FromDate As String, ByVal ToDate As String, ByRef ds As DataSet)
        GetLogs("BackupLogs", FromDate, ToDate, ds)
    End Sub

    ' Copies a punch into table unless there already; with Clear it leaves the other table.
    Private Shared Sub CopyLog(ByVal log As DeviceLog, ByVal table As String, ByVal other As String, ByVal Clear As Boolean)
        ' A punch is identified by the same device, user and time as in AddDeviceLog; CInt and
        ' CDate throw on text that does not parse, before anything is written.
        Dim key = " WHERE DeviceId = ? AND UserId = ? AND LogDate = ?", args As Object() = {CInt(log.DeviceId), log.UserId, CDate(log.LogDate)}
        ' An empty DownloadDate becomes Nothing, which DatabaseOp stores as NULL.
        Dim down As Object = If(log.DownloadDate = "", Nothing, CObj(CDate(log.DownloadDate)))
        Dim cols = "DeviceId, UserId, LogDate, FunctionCode, DownloadDate, IsManual, AuthenticationMode", vals As Object() = {args(0), args(1), args(2), log.FunctionCode, down, CInt(log.IsManual), log.AuthMode}
        ' Only BackupLogs receives the two extra columns, taken from the DeviceLog's text.
        If table = "BackupLogs" Then
            cols &= ", IsAttendance, Direction"
            vals = vals.Concat({CObj(CInt(log.IsAttendance)), log.Direction}).ToArray()
        End If
        ' One marker per value, then the key's three values for NOT EXISTS: seven plus three
        ' arguments into DeviceLogs, nine plus three into BackupLogs.
        DatabaseOp.Execute("INSERT INTO " & table & " (" & cols & ") SELECT " & String.Join(", ", vals.Select(Function(v) "?")) & " FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM " & table & key & ")",
                           vals.Concat(args).ToArray())
        ' The delete runs even when the insert found the punch already there, so with Clear the
        ' punch ends up only in the target table.
        If Clear Then DatabaseOp.Execute("DELETE FROM " & other & key, args)
    End Sub

    Public Sub AddDeviceLogsToBackupLogs(ByVal log As DeviceLog, ByVal Clear As Boolean)
        ' Moves or copies a punch from the live table to the backup table.
        CopyLog(log, "BackupLogs", "DeviceLogs", Clear)
    End Sub

    Public Sub AddBackupLogsToDeviceLogs(ByVal log As DeviceLog, ByVal Clear As Boolean)
        ' Moves or copies a backed-up punch back into the live table.
        CopyLog(log, "DeviceLogs", "BackupLogs", Clear)
    End Sub

End Class
