''' <summary>The shift schedule: an employee's shift for each day of a month.</summary>
Partial Public Class EmployeeManagement

    ''' <summary>One page of the employees that pass the filters (as GetEmployeesList takes them): Id, EmployeeId, EmployeeName and a column "1".."N"
    ''' for each day of MonthStart's month with the code of the shift scheduled that day ("" when none).</summary>
    Public Sub GetEmployeeShifts(ByRef ds As DataSet, ByVal MonthStart As DateTime, ByVal CompanyId As Integer, ByVal DepartmentId As Integer, ByVal DesignationId As Integer,
            ByVal EmploymentTypeId As Integer, ByVal EmployeeId As String, ByVal EmployeeName As String, ByVal Status As String, ByVal PageSize As Integer,
            ByVal PageNumber As Integer, ByRef TotalRecords As Integer, ByVal SystemUserId As Object)
        ds = New DataSet
        Dim t = ds.Tables.Add("Table"), first = New Date(MonthStart.Year, MonthStart.Month, 1)
        For d = 1 To Date.DaysInMonth(first.Year, first.Month)
            t.Columns.Add(d.ToString()).DefaultValue = ""
        Next
        GetEmployeesList(ds, CompanyId, DepartmentId, DesignationId, EmploymentTypeId, EmployeeId, EmployeeName, Status, PageSize, PageNumber, TotalRecords, SystemUserId,
            "Id, EmployeeId, EmployeeName")
        Dim shifts As DataSet = Nothing
        DatabaseOp.Fill(shifts, "SELECT s.EmployeeId, DAY(s.AttendanceDate) AS D, h.ShiftCode FROM EmployeeShifts s JOIN Shifts h ON h.ShiftId = s.ShiftId " &
            "WHERE s.AttendanceDate BETWEEN ? AND ?", first, first.AddMonths(1).AddDays(-1))
        For Each s As DataRow In shifts.Tables(0).Rows
            For Each r In t.Select("Id = " & CInt(s("EmployeeId")))
                r(s("D").ToString()) = s("ShiftCode")
            Next
        Next
    End Sub

    ''' <summary>Schedules the employee (internal Id) on each "ShiftId'yyyy-MM-dd" of Shifts; ShiftId 0 takes the day back to the employee's own shift.</summary>
    Public Sub UpdateEmployeeShiftByEmployeeId(ByVal Id As String, ByVal Shifts As ArrayList, ByVal SystemUserId As Object)
        For Each s As String In Shifts
            Dim p = s.Split("'"c), day = Date.ParseExact(p(1), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
            DatabaseOp.Execute("DELETE FROM EmployeeShifts WHERE EmployeeId = ? AND AttendanceDate = ?", CInt(Id), day)
            If CInt(p(0)) <> 0 Then DatabaseOp.Execute("INSERT INTO EmployeeShifts (EmployeeId, AttendanceDate, ShiftId) VALUES (?, ?, ?)", CInt(Id), day, CInt(p(0)))
        Next
    End Sub

End Class
