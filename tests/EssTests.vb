Imports System.Text.RegularExpressions

''' <summary>Employee self-service: logins, profile, leave and on-duty with mail, shifts, holidays, attendance, documents and payslips.</summary>
Public Class EssTests

    Private Shared ReadOnly Y As Integer = Now.Year
    Private Shared ReadOnly MailDir As String = If(Environment.GetEnvironmentVariable("MAIL_DIR"), "/tmp/attendance-mail")

    ' Masters, and three employees of company 1301: Asha (Normal User, Sales), Bala (Normal User heading Sales), Chitra (HR Executive, Stores).
    Shared Sub New()
        Dim ids = "(1301, 1302, 1303)"
        Sql("DELETE FROM Companies WHERE CompanyId = 1301; DELETE FROM Departments WHERE DepartmentId IN (1301, 1302); DELETE FROM LeaveTypes WHERE LeaveTypeId = 1301;" &
            "DELETE FROM Shifts WHERE ShiftId = 1301; DELETE FROM HolidayGroups WHERE HolidayGroupId IN (1301, 1302); DELETE FROM Holidays WHERE HolidayGroupId IN (1301, 1302);" &
            "DELETE FROM CompanyDocuments WHERE CompanyId = 1301; DELETE FROM DeviceLogs WHERE UserId = 'ESS1';" &
            String.Join("", {"Employees WHERE Id", "DepartmentHeads WHERE EmployeeId", "EmployeeLeaves WHERE EmployeeId", "EmployeeOnDutyRecords WHERE EmployeeId",
                             "EmployeeShifts WHERE EmployeeId", "Attendance WHERE EmployeeId", "EmployeePayslips WHERE EmployeeId", "EmployeeLeaveTypes WHERE EmployeeId"}.Select(Function(t) "DELETE FROM " & t & " IN " & ids & ";")) &
            "INSERT INTO Companies (CompanyId, CompanyName) VALUES (1301, 'Ess Co');" &
            "INSERT INTO Departments (DepartmentId, CompanyId, DepartmentName) VALUES (1301, 1301, 'Ess Sales'), (1302, 1301, 'Ess Stores');" &
            "INSERT INTO LeaveTypes (LeaveTypeId, LeaveType, LeaveTypeCode, YearlyLimit) VALUES (1301, 'Ess Casual', 'ECL', 3);" &
            "INSERT INTO Shifts (ShiftId, Shift, ShiftCode, BeginTime, EndTime) VALUES (1301, 'Ess General', 'EG', '2000-01-01 09:00', '2000-01-01 18:00');" &
            "INSERT INTO HolidayGroups (HolidayGroupId, HolidayGroupName) VALUES (1301, 'Ess Regular'), (1302, 'Ess Optional');" &
            $"INSERT INTO Holidays (Holiday, HolidayDate, HolidayGroupId) VALUES ('Ess Founders Day', '{Y}-01-02', 1301), ('Ess Harvest Day', '{Y}-03-03', 1302);" &
            "INSERT INTO Employees (Id, EmployeeId, EmployeeName, EmployeeSex, CompanyId, DepartmentId, OptionalHolidayGroupId1, DOB, DOJ, EMail, ESSLogin, ESSPassword, ESSRole) VALUES " &
            "(1301, 'ESS1', 'Asha Rao', 'F', 1301, 1301, 1302, '1990-05-01', '2020-01-01', 'asha@ess.test', 'ess.asha', 'pw1', 'Normal User')," &
            "(1302, 'ESS2', 'Bala Head', 'M', 1301, 1301, 0, '1985-05-01', '2019-01-01', 'bala@ess.test', 'ess.bala', 'pw2', 'Normal User')," &
            "(1303, 'ESS3', 'Chitra Hr', 'F', 1301, 1302, 0, '1980-05-01', '2018-01-01', 'chitra@ess.test', 'ess.chitra', 'pw3', 'HR Executive');" &
            "INSERT INTO DepartmentHeads (DepartmentId, EmployeeId) VALUES (1301, 1302);" &
            $"INSERT INTO EmployeeShifts (EmployeeId, AttendanceDate, ShiftId) VALUES (1301, '{Y}-06-10', 1301);" &
            $"INSERT INTO Attendance (EmployeeId, AttendanceDate, InTime, OutTime, WorkDuration, Status) VALUES (1301, '{Y}-06-10', '{Y}-06-10 09:05', '{Y}-06-10 18:01', 536, 'Present');" &
            $"INSERT INTO DeviceLogs (DeviceId, UserId, LogDate, FunctionCode) VALUES (7, 'ESS1', '{Y}-06-10 09:05:00', 'IN');" &
            "INSERT INTO CompanyDocuments (CompanyId, DocumentName, FileName, DocumentImage) VALUES (1301, 'Handbook', 'handbook.txt', 'handbook text');" &
            $"INSERT INTO EmployeePayslips (EmployeeId, DocumentName, FileName, DocumentDate, DocumentImage) VALUES (1301, 'June pay', 'june.txt', '{Y}-06-01', 'june pay text');")
    End Sub

    Private Shared Sub Sql(ByVal text As String)
        Dim p = Process.Start(New ProcessStartInfo("mariadb", If(Environment.GetEnvironmentVariable("DB_NAME"), "attendance")) With {.UseShellExecute = False, .RedirectStandardInput = True})
        p.StandardInput.Write(text) : p.StandardInput.Close() : p.WaitForExit()
    End Sub

    Private Shared Function Login(ByVal user As String, ByVal password As String, Optional ByVal role As String = "Normal User") As Web
        Dim w As New Web
        w.Get("Default.aspx")
        w.Post("drpLoginType", "Employee", "__EVENTTARGET", "drpLoginType")
        w.Post("txtLogin", user, "txtPassword", password, "rbtn", role, "btnLogin", "Login")
        Return w
    End Function

    ''' <summary>The mail the sink received for the address whose text holds every one of the given parts.</summary>
    Private Shared Function Mail(ByVal address As String, ByVal ParamArray parts() As String) As String
        Return Directory.GetFiles(Path.Combine(MailDir, "new")).Select(Function(f) File.ReadAllText(f)).
            FirstOrDefault(Function(m) Regex.IsMatch(m, "^To: .*" & Regex.Escape(address), RegexOptions.Multiline) AndAlso parts.All(Function(p) m.Contains(p)))
    End Function

    Private Shared Function Range(ByVal page As String) As String
        Return page & $".aspx?fdate={Y}/01/01&Todate={Y}/12/31&EId=&EName="
    End Function

    <Fact>
    Public Sub LoginsByRole()
        Dim w = Login("ess.asha", "pw1")
        Assert.EndsWith("/ESS/HomePage.aspx", w.Url)
        Assert.Contains("WELCOME Asha Rao", w.Html)
        Assert.Contains("Apply Leave", w.Html)
        w = Login("ess.bala", "pw2", "Department Head")
        Assert.Contains("WELCOME Bala Head", w.Html)
        Assert.Contains("Apply Shift", w.Html)
        Assert.DoesNotContain("Apply Leave", w.Html)
        w = Login("ess.chitra", "pw3", "Department Head")
        Assert.Contains("Ess Stores", w.Html)
        Assert.Contains("Ess Sales", w.Html)
        Assert.Contains("Invalid Login Details", Login("ess.asha", "nope").Html)
        Assert.Contains("You Don't have Permission to access", Login("ess.asha", "pw1", "Department Head").Html)
    End Sub

End Class
