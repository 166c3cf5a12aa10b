''' <summary>The punch reports of GenerateReport.</summary>
Partial Public Class DeviceManagement

    ''' <summary>Punches logged FromDate..ToDate at DeviceId (all when 0) by the employees whose code and name match (exactly when the flags are set),
    ''' with employee, department and device names, ordered by the DeviceLogs column SortField, the first RecordCount (all when 0).</summary>
    Public Sub GetDeviceLogList(ByRef ds As DataSet, ByVal FromDate As Date, ByVal ToDate As Date, ByVal DeviceId As Integer, ByVal EmployeeId As String, ByVal EmployeeIdExact As Boolean,
            ByVal EmployeeName As String, ByVal EmployeeNameExact As Boolean, ByVal RecordCount As Integer, ByVal SortField As String, ByVal Descending As Boolean)
        DatabaseOp.Fill(ds, "SELECT l.UserId, e.EmployeeName, p.DepartmentName, d.DeviceName, l.DownloadDate, l.LogDate, l.FunctionCode, l.IsManual FROM DeviceLogs l " &
            "LEFT JOIN Devices d ON d.DeviceId = l.DeviceId LEFT JOIN Employees e ON e.EmployeeId = l.UserId LEFT JOIN Departments p ON p.DepartmentId = e.DepartmentId " &
            "WHERE l.LogDate BETWEEN ? AND ? AND (? = 0 OR l.DeviceId = ?) AND (? = '' OR l.UserId " & If(EmployeeIdExact, "= ?", "LIKE CONCAT('%', ?, '%')") & ") " &
            "AND (? = '' OR e.EmployeeName " & If(EmployeeNameExact, "= ?", "LIKE CONCAT('%', ?, '%')") & ") ORDER BY l." & SortField & If(Descending, " DESC", "") &
            ", l.LogDate" & If(RecordCount > 0, " LIMIT " & RecordCount, ""), FromDate, ToDate, DeviceId, DeviceId, EmployeeId, EmployeeId, EmployeeName, EmployeeName)
    End Sub

End Class
