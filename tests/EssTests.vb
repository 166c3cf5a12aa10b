''' <summary>Employee self-service: logins, profile, leave and on-duty with mail, shifts, holidays, attendance, documents and payslips.</summary>
Public Class EssTests

    ''' <summary>
    ''' Every date below is built in the current year, so the full-year Range and the year-bound
    ''' pages show the data whatever year the tests run in.
    ''' </summary>
    Private Shared ReadOnly Y As Integer = Now.Year
    ''' <summary>
    ''' MAIL_DIR, when set, replaces the default folder. Mails are read from its "new" subfolder.
    ''' </summary>
    Private Shared ReadOnly MailDir As String = If(Environment.GetEnvironmentVariable("MAIL_DIR"), "/tmp/attendance-mail")

    ''' <summary>
    ''' Set by the shared constructor and posted when the head picks Asha on the shift page.
    ''' </summary>
    Private Shared AshaId As String

    ' Masters of company 1301 (by SQL), and three employees made and given their ESS logins on the admin pages: Asha (Normal User, Sales),
    ' Bala (Normal User, made head of Sales), Chitra (HR Executive, Stores). Then Asha's shifts, attendance, punches and payslip.
    Shared Sub New()
        ' A subquery selecting the internal ids of every employee of company 1301, used to clear
        ' their rows.
        Dim mine = "IN (SELECT Id FROM Employees WHERE CompanyId = 1301)"
        ' Rows pointing at employees are deleted before the employees, and the employees before
        ' their company. Every fixed id is cleared and inserted again, so a rerun starts from the
        ' same masters. The yearly limit of 3 is the balance checked on the leave page. The shift
        ' times of 09:00 and 18:00 are what the calendar shows. The two holidays fall in group
        ' 1301 and in the optional group 1302.
        Sql(String.Join("", {"EmployeeLeaves", "EmployeeOnDutyRecords", "EmployeeShifts", "Attendance", "EmployeePayslips", "DepartmentHeads"}.Select(Function(t) $"DELETE FROM {t} WHERE EmployeeId {mine};")) &
            "DELETE FROM DeviceLogs WHERE UserId = 'ESS1'; DELETE FROM Employees WHERE CompanyId = 1301; DELETE FROM Companies WHERE CompanyId = 1301;" &
            "DELETE FROM Departments WHERE DepartmentId IN (1301, 1302); DELETE FROM Designations WHERE DesignationId = 1301; DELETE FROM EmploymentTypes WHERE EmploymentTypeId = 1301;" &
            "DELETE FROM LeaveTypes WHERE LeaveTypeId IN (1301, 1302); DELETE FROM Shifts WHERE ShiftId = 1301; DELETE FROM HolidayGroups WHERE HolidayGroupId IN (1301, 1302);" &
            "DELETE FROM Holidays WHERE HolidayGroupId IN (1301, 1302); DELETE FROM CompanyDocuments WHERE CompanyId = 1301;" &
            "INSERT INTO Companies (CompanyId, CompanyName) VALUES (1301, 'Ess Co');" &
            "INSERT INTO Departments (DepartmentId, CompanyId, DepartmentName) VALUES (1301, 1301, 'Ess Sales'), (1302, 1301, 'Ess Stores');" &
            "INSERT INTO Designations (DesignationId, Designation) VALUES (1301, 'Ess Clerk'); INSERT INTO EmploymentTypes (EmploymentTypeId, EmploymentType) VALUES (1301, 'Ess Permanent');" &
            "INSERT INTO LeaveTypes (LeaveTypeId, LeaveType, LeaveTypeCode, YearlyLimit) VALUES (1301, 'Ess Casual', 'ECL', 3);" &
            "INSERT INTO Shifts (ShiftId, Shift, ShiftCode, BeginTime, EndTime) VALUES (1301, 'Ess General', 'EG', '2000-01-01 09:00', '2000-01-01 18:00');" &
            "INSERT INTO HolidayGroups (HolidayGroupId, HolidayGroupName) VALUES (1301, 'Ess Regular'), (1302, 'Ess Optional');" &
            $"INSERT INTO Holidays (Holiday, HolidayDate, HolidayGroupId) VALUES ('Ess Founders Day', '{Y}-01-02', 1301), ('Ess Harvest Day', '{Y}-03-03', 1302);" &
            "INSERT INTO CompanyDocuments (CompanyId, DocumentName, FileName, DocumentImage) VALUES (1301, 'Handbook', 'handbook.txt', 'handbook text');")
        ' Old mails are deleted so the mail checks see only this run. When there is no "new"
        ' folder, nothing is deleted.
        If Directory.Exists(Path.Combine(MailDir, "new")) Then Array.ForEach(Directory.GetFiles(Path.Combine(MailDir, "new")), AddressOf File.Delete)
        Dim w = Web.Admin()
        ' The department is passed as its id: 1301 for Sales and 1302 for Stores.
        AshaId = AddEmployee(w, "ESS1", "Asha Rao", "1301", "asha@ess.test", "ess.asha", "pw1", "Normal User")
        AddEmployee(w, "ESS2", "Bala Head", "1301", "bala@ess.test", "ess.bala", "pw2", "Normal User")
        ' Chitra is in Stores with the HR Executive role, and LoginsByRole expects her to see both
        ' departments.
        AddEmployee(w, "ESS3", "Chitra Hr", "1302", "chitra@ess.test", "ess.chitra", "pw3", "HR Executive")
        ' The heads page for Sales is opened directly, with its code and name in the query string.
        w.Get("/AddEdit/AddEditDepartmentHeads.aspx?Code=1301&Name=Ess%20Sales")
        w.Post(C & "btnOK", "Add Heads")
        w.Post(C & "txtId", "ESS2", C & "btnGo", "Go")
        ' Searching for ESS2 leaves Bala as the first row, which Dg_Employees=0 ticks.
        Assert.Contains("Department heads added.", w.Post(C & "Dg_Employees", "0", C & "btnOK", "Make Heads"))
        ' The DOB 1990-05-01 shows as 05-01-1990 on the profile page. The attendance row runs from
        ' 09:05 to 18:01, which is 8 hours 56 minutes, the 536 stored as work duration. The punch
        ' is stored under UserId ESS1, the employee code rather than the internal Id.
        Sql($"UPDATE Employees SET OptionalHolidayGroupId1 = 1302, DOB = '1990-05-01' WHERE Id = {AshaId};" &
            $"INSERT INTO EmployeeShifts (EmployeeId, AttendanceDate, ShiftId) VALUES ({AshaId}, '{Y}-06-10', 1301);" &
            $"INSERT INTO Attendance (EmployeeId, AttendanceDate, InTime, OutTime, WorkDuration, Status) VALUES ({AshaId}, '{Y}-06-10', '{Y}-06-10 09:05', '{Y}-06-10 18:01', 536, 'Present');" &
            $"INSERT INTO DeviceLogs (DeviceId, UserId, LogDate, FunctionCode) VALUES (7, 'ESS1', '{Y}-06-10 09:05:00', 'IN');" &
            $"INSERT INTO EmployeePayslips (EmployeeId, DocumentName, FileName, DocumentDate, DocumentImage) VALUES ({AshaId}, 'June pay', 'june.txt', '{Y}-06-01', 'june pay text');")
    End Sub

    ''' <summary>
    ''' The full prefix of the control names, because this class posts whole names.
    ''' </summary>
    Private Const C As String = "ctl00$ContentPlaceHolder1$"

    ' Adds the employee of company 1301 on the admin pages, gives the mail and ESS login on the edit page, and returns its internal Id.
    Private Shared Function AddEmployee(ByVal w As Web, ByVal code As String, ByVal name As String, ByVal dept As String, ByVal mail As String,
                                        ByVal login As String, ByVal password As String, ByVal role As String) As String
        w.Get("/EmployeeList.aspx")
        w.Post("ctl00$btnAdd", "Add")
        ' The company is posted by postback so that the department list holds 1301 and 1302.
        w.Post(C & "drpCompny", "1301", "__EVENTTARGET", C & "drpCompny")
        ' Department, designation and employment type are posted as their ids, not as their texts.
        w.Post(C & "txtEmployeeId", code, C & "txtEmployeeName", name, C & "drpDepartment", dept, C & "drpDesignation", "1301", C & "drpEmployment", "1301",
               C & "txtDOJ", "2020-01-01", C & "btnOK", "Save")
        Assert.Contains("Employee details saved successfully.", w.Html)
        ' The internal Id is looked up by code. Trim drops the line break that the client prints
        ' after the value.
        Dim id = Sql($"SELECT Id FROM Employees WHERE EmployeeId = '{code}'").Trim()
        w.Get("/AddEdit/employee/EditEmployee.aspx?EmployeeId=" & id)
        ' Mail and ESS login can only be given on the edit page, after the add.
        w.Post(C & "txtOfficialEmail", mail, C & "txtESSLoginId", login, C & "txtESSPassword", password, C & "drpESSRole", role, C & "btnOK", "Save")
        Assert.Contains("Employee details Saved successfully.", w.Html)
        Return id
    End Function

    Private Shared Function Sql(ByVal text As String) As String
        ' The mariadb client runs against the database named by DB_NAME, or attendance if it is
        ' unset. The -N option leaves out column names, so a single value comes back as just that
        ' value and a line break.
        Dim p = Process.Start(New ProcessStartInfo("mariadb", "-N " & If(Environment.GetEnvironmentVariable("DB_NAME"), "attendance")) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        ' Closing standard input ends the script, so the client runs it and exits.
        p.StandardInput.Write(text) : p.StandardInput.Close()
        ' All output is read before WaitForExit, so the client cannot block on a full output pipe.
        ' Only standard output is captured and returned.
        Dim out = p.StandardOutput.ReadToEnd() : p.WaitForExit()
        Return out
    End Function

    Private Shared Function Login(ByVal user As String, ByVal password As String, Optional ByVal role As String = "Normal User") As Web
        Dim w As New Web
        w.Get("Default.aspx")
        ' The postback setting the login type to Employee comes before the credentials. The role
        ' is chosen with rbtn and is Normal User unless given.
        w.Post("drpLoginType", "Employee", "__EVENTTARGET", "drpLoginType")
        w.Post("txtLogin", user, "txtPassword", password, "rbtn", role, "btnLogin", "Login")
        Return w
    End Function

    ''' <summary>The body of the mail the sink received for the address under the subject, or Nothing.</summary>
    Private Shared Function Mail(ByVal address As String, ByVal subject As String) As String
        ' Files are sorted by write time, and the last one holding both the recipient header and
        ' the subject wins, so a repeated subject gives the newest mail. GetFiles needs the "new"
        ' folder to exist.
        Dim m = Directory.GetFiles(Path.Combine(MailDir, "new")).OrderBy(Function(f) File.GetLastWriteTimeUtc(f)).Select(Function(f) File.ReadAllText(f)).
            LastOrDefault(Function(t) t.Contains("X-RcptTo: " & address) AndAlso t.Contains("Subject: " & subject))
        ' The body is the text between the first and second blank lines, decoded from base64 as
        ' UTF-8. When no mail matches, Nothing is returned.
        Return If(m Is Nothing, Nothing, Text.Encoding.UTF8.GetString(Convert.FromBase64String(Regex.Split(m, "\r?\n\r?\n", RegexOptions.None)(1))))
    End Function

    Private Shared Function Range(ByVal page As String) As String
        ' For example, Range("ApprovedOD") asks ApprovedOD.aspx for 1 January to 31 December of Y,
        ' with employee id and name left empty.
        Return page & $".aspx?fdate={Y}/01/01&Todate={Y}/12/31&EId=&EName="
    End Function

    <Fact>
    Public Sub LoginsByRole()
        Dim w = Login("ess.asha", "pw1")
        ' A Normal User login lands on the ESS home page.
        Assert.EndsWith("/ESS/HomePage.aspx", w.Url)
        Assert.Contains("WELCOME Asha Rao", w.Html)
        Assert.Contains("Apply Leave", w.Html)
        ' As Department Head, Bala gets Apply Shift but not Apply Leave.
        w = Login("ess.bala", "pw2", "Department Head")
        Assert.Contains("WELCOME Bala Head", w.Html)
        Assert.Contains("Apply Shift", w.Html)
        Assert.DoesNotContain("Apply Leave", w.Html)
        ' Chitra, an HR Executive, is shown both Stores and Sales when logging in under the head
        ' role.
        w = Login("ess.chitra", "pw3", "Department Head")
        Assert.Contains("Ess Stores", w.Html)
        Assert.Contains("Ess Sales", w.Html)
        ' A wrong password and a role the user lacks give different messages.
        Assert.Contains("Invalid Login Details", Login("ess.asha", "nope").Html)
        Assert.Contains("You Don't have Permission to access", Login("ess.asha", "pw1", "Department Head").Html)
        w = New Web
        ' The ESS login page uses its own field names and has no role choice.
        w.Get("ESS/Default.aspx")
        w.Post("txt_UserName", "ess.asha", "txt_Password", "pw1", "btnLogin", "Login")
        Assert.EndsWith("/ESS/HomePage.aspx", w.Url)
    End Sub

    <Fact>
    Public Sub ProfileIsShownAndUpdated()
        Dim w = Login("ess.asha", "pw1")
        w.Get("ProfilePage.aspx")
        Assert.Contains("value=""ESS1""", w.Html)
        ' The DOB set by SQL is shown day first, as 05-01-1990.
        Assert.Contains("value=""05-01-1990""", w.Html)
        w.Post("txtContactNumber", "98450 11111", "txtPersentAddress", "12 Lake Road", "btnupdate", "Update")
        Assert.Contains("Employee details Updated Successfully.", w.Html)
        w.Get("ProfilePage.aspx")
        Assert.Contains("value=""98450 11111""", w.Html)
        Assert.Contains("12 Lake Road</textarea>", w.Html)
        ' A day of 13 and a month of 45 make no date, so the update fails and the DOB keeps its
        ' old value.
        w.Post("txtDOB", "13-45-1991", "btnupdate", "Update")
        Assert.Contains("Could not able to Update. Please contact admin.", w.Html)
        w.Get("ProfilePage.aspx")
        Assert.Contains("value=""05-01-1990""", w.Html)
        w = Login("ess.bala", "pw2", "Department Head")
        w.Get("ProfilePage.aspx")
        ' Bala, head of Sales, sees Asha's row on his profile page.
        Assert.Contains("<td>ESS1</td><td>Asha Rao</td>", w.Html)
    End Sub

    ' Applies, as Asha, for on duty on the day at the hours; the head Bala gets the mail.
    Private Shared Function ApplyOD(ByVal day As String, ByVal fromHour As String) As Web
        Dim w = Login("ess.asha", "pw1")
        w.Get("ApplyOD.aspx")
        ' lstHeads is posted with Bala's mail address, and the on-duty hours run from fromHour to
        ' 17.
        w.Post("txt_FromDate", day, "txt_ToDate", day, "drpBeginHR", fromHour, "drpEndHR", "17", "lstHeads", "bala@ess.test", "txtReason", "Client visit", "btn_Apply", "Apply")
        Assert.Contains("Added Successfully.", w.Html)
        ' The subject writes the hour unpadded followed by ":0:00", so fromHour 9 gives "from
        ' {Y}/03/11 9:0:00".
        Assert.Contains("OD Application", Mail("bala@ess.test", $"OD Applied By Employee 'Asha Rao' from {day} {fromHour}:0:00"))
        Return w
    End Function

    <Fact>
    Public Sub OnDutyIsAppliedThenApprovedOrRejectedWithMail()
        Dim w = ApplyOD($"{Y}/03/10", "10")
        w.Get(Range("UnapprovedOD"))
        ' The pending list shows the hours padded, as 10:00 and 17:00.
        Assert.Contains($"<td>{Y}-03-10</td><td>{Y}-03-10</td><td>10:00</td><td>17:00</td>", w.Html)
        Dim head = Login("ess.bala", "pw2", "Department Head")
        head.Get(Range("UnapprovedOD"))
        ' Approve$0 acts on the first pending row, so the test depends on the new request being
        ' listed first.
        head.Post("__EVENTTARGET", "grvODList", "__EVENTARGUMENT", "Approve$0")
        Assert.Contains("OD Approved Successfully.", head.Html)
        ' Asha's approval mail names Bala as the approver.
        Assert.Contains("Bala Head", Mail("asha@ess.test", "Your OD request has been Approved"))
        ApplyOD($"{Y}/03/11", "9")
        head.Get(Range("UnapprovedOD"))
        head.Post("__EVENTTARGET", "grvODList", "__EVENTARGUMENT", "Reject$0")
        Assert.Contains("OD Rejected Successfully.", head.Html)
        Assert.NotNull(Mail("asha@ess.test", "Your OD request has been Rejected"))
        w.Get(Range("ApprovedOD"))
        Assert.Contains($"<td>{Y}-03-10</td><td>{Y}-03-10</td><td>10:00</td><td>17:00</td><td>Client visit</td><td>Approved</td><td>Bala Head</td>", w.Html)
        w.Get(Range("RejectedOD"))
        ' The rejected row shows 09:00 even though 9 was posted.
        Assert.Contains($"<td>{Y}-03-11</td><td>{Y}-03-11</td><td>09:00</td><td>17:00</td><td>Client visit</td><td>Rejected</td><td>Bala Head</td>", w.Html)
    End Sub

    ' Applies, as Asha, for the leave type with the dates; returns the page's alert.
    Private Shared Function ApplyLeave(ByVal w As Web, ByVal fromDate As String, ByVal toDate As String) As String
        w.Get("AssignLeavePage.aspx")
        ' Choosing the leave type by postback loads its balance before the dates are posted.
        w.Post("drp_LeaveType", "1301", "__EVENTTARGET", "drp_LeaveType")
        w.Post("txt_FromDate", fromDate, "txt_ToDate", toDate, "lstHeads", "bala@ess.test", "txtReason", "Family function", "btn_Apply", "Apply")
        ' The page answers with a script alert, and its text is returned, or an empty string when
        ' there is none. The pattern stops at the first quote, so an alert containing an escaped
        ' quote is cut short.
        Return Regex.Match(w.Html, "alert\('([^']*)'\)").Groups(1).Value
    End Function

    <Fact>
    Public Sub LeaveIsAppliedThenApprovedOrRejectedWithMailAndCounted()
        Dim w = Login("ess.asha", "pw1")
        w.Get("AssignLeavePage.aspx")
        w.Post("drp_LeaveType", "1301", "__EVENTTARGET", "drp_LeaveType")
        ' The balance box shows the yearly limit of 3 and is read only.
        Assert.Contains("value=""3"" readonly", w.Html)
        ' 5 and 6 January make two days.
        Assert.Equal("Added Successfully.", ApplyLeave(w, $"{Y}/01/05", $"{Y}/01/06"))
        Assert.Contains("Leave Application", Mail("bala@ess.test", $"Ess Casual Applied By Employee 'Asha Rao' from {Y}/01/05 To {Y}/01/06"))
        ' 6 January is already taken by the pending request, so the overlapping request is
        ' refused.
        Assert.Equal("Could not able to Add. Please contact admin.", ApplyLeave(w, $"{Y}/01/06", $"{Y}/01/06"))
        Dim head = Login("ess.bala", "pw2", "Department Head")
        head.Get(Range("UnapprovedLeave"))
        ' grv_LaeveList is the grid's id as it stands. Approve$0 approves the first pending leave.
        head.Post("__EVENTTARGET", "grv_LaeveList", "__EVENTARGUMENT", "Approve$0")
        Assert.Contains("Leave Approved Successfully.", head.Html)
        Assert.Contains("Bala Head", Mail("asha@ess.test", "Your leave request has been Approved"))
        Assert.Equal("Added Successfully.", ApplyLeave(w, $"{Y}/03/02", $"{Y}/03/02"))
        head.Get(Range("UnapprovedLeave"))
        head.Post("__EVENTTARGET", "grv_LaeveList", "__EVENTARGUMENT", "Reject$0")
        Assert.NotNull(Mail("asha@ess.test", "Your leave request has been Rejected"))
        w.Get(Range("ApprovedLeave"))
        ' The approved row shows 2 in two columns, for the two days, and names Bala.
        Assert.Contains($"<td>Ess Casual</td><td>{Y}-01-05</td><td>{Y}-01-06</td><td>2</td><td>2</td><td>Family function</td><td>Approved</td><td>Bala Head</td>", w.Html)
        w.Get(Range("RejectedLeave"))
        Assert.Contains($"<td>Ess Casual</td><td>{Y}-03-02</td><td>{Y}-03-02</td><td>1</td><td>1</td><td>Family function</td><td>Rejected</td>", w.Html)
        w.Get("LeaveSummaryESS.aspx")
        ' The limit of 3 is shown with 2, matching the two approved January days. The rejected
        ' March day is not counted.
        Assert.Contains("<td>ECL</td><td>3</td><td>2</td>", w.Html)
        ApplyLeave(w, $"{Y}/04/06", $"{Y}/04/06")
        w.Get(Range("UnapprovedLeave"))
        ' Asha deletes her own pending request through grdselfleave, after which no pending leave
        ' is left in the year.
        w.Post("__EVENTTARGET", "grdselfleave", "__EVENTARGUMENT", "Delete$0")
        Assert.Contains("Leave Deleted Successfully.", w.Html)
        Assert.Contains("No Records Found", w.Html)
        w.Get("AssignLeavePage.aspx")
        ' Applying without a leave type is refused.
        w.Post("txt_FromDate", $"{Y}/04/07", "txt_ToDate", $"{Y}/04/07", "lstHeads", "bala@ess.test", "btn_Apply", "Apply")
        Assert.Contains("alert('Select LeaveType.')", w.Html)
        ' A leave type made by SQL, with no yearly limit, is listed when the page loads and
        ' removed before it is chosen. The page therefore posts a type that no longer exists, and
        ' the refusal seen is the no-balance alert.
        Sql("INSERT INTO LeaveTypes (LeaveTypeId, LeaveType, LeaveTypeCode) VALUES (1302, 'Ess Gone', 'EGN')")
        w.Get("AssignLeavePage.aspx")
        Sql("DELETE FROM LeaveTypes WHERE LeaveTypeId = 1302")
        w.Post("drp_LeaveType", "1302", "__EVENTTARGET", "drp_LeaveType")
        w.Post("txt_FromDate", $"{Y}/04/07", "txt_ToDate", $"{Y}/04/07", "lstHeads", "bala@ess.test", "btn_Apply", "Apply")
        Assert.Contains("alert('You don\'t have Leave Balance to apply for this Leavetype')", w.Html)
        ' Half day chosen for one date, then the range made three days: three full days.
        w.Get("AssignLeavePage.aspx")
        w.Post("drp_LeaveType", "1301", "__EVENTTARGET", "drp_LeaveType")
        ' Each date change is posted with txt_ToDate as the event target, so the page recalculates
        ' its duration choice before the next post.
        w.Post("txt_FromDate", $"{Y}/04/08", "txt_ToDate", $"{Y}/04/08", "__EVENTTARGET", "txt_ToDate")
        w.Post("drp_Duration", "0.5", "txt_ToDate", $"{Y}/04/10", "__EVENTTARGET", "txt_ToDate")
        w.Post("lstHeads", "bala@ess.test", "btn_Apply", "Apply")
        w.Get(Range("UnapprovedLeave"))
        ' The pending row spans 8 to 10 April and counts 3, so the half day is not kept once the
        ' range grows.
        Assert.Contains($"<td>{Y}-04-08</td><td>{Y}-04-10</td><td>3</td>", w.Html)
    End Sub

    <Fact>
    Public Sub ShiftsAreShownAndAppliedByTheHead()
        Dim w = Login("ess.asha", "pw1")
        w.Get("ShiftPage.aspx")
        ' Go builds a frame whose month is passed as 01-June-Y.
        w.Post("drpYears", Y.ToString(), "drpMonth", "6", "btnGo", "Go")
        Assert.Contains($"src=""SelfshiftPage.aspx?SpecificMonth=01-June-{Y}""", w.Html)
        w.Get($"SelfshiftPage.aspx?SpecificMonth=01-June-{Y}")
        ' The cell for day 10 shows the shift and its times from the rows inserted by SQL.
        Assert.Matches("10<br/>.*? Shift :Ess General <br/>From : 09:00  To : 18:00", w.Html)
        Dim head = Login("ess.bala", "pw2", "Department Head")
        head.Get($"AllShiftPage.aspx?SpecificMonth=01-June-{Y}")
        ' Select$0 picks the first employee in the head's list, which is expected to be Asha.
        head.Post("__EVENTTARGET", "grv_EmpList", "__EVENTARGUMENT", "Select$0")
        Assert.Contains("Shift Details Of Asha Rao", head.Html)
        Assert.Contains("Shift :Ess General", head.Html)
        head.Get("ApplyShift.aspx")
        ' The employee is chosen by postback using Asha's internal Id. The shift postback that
        ' follows fills in the begin time.
        head.Post("drp_EmpName", AshaId, "__EVENTTARGET", "drp_EmpName")
        head.Post("drp_ShiftName", "1301", "__EVENTTARGET", "drp_ShiftName")
        Assert.Contains("value=""09:00""", head.Html)
        ' The shift is assigned for 15 and 16 June.
        head.Post("txt_FromDate", $"{Y}/06/15", "txt_ToDate", $"{Y}/06/16", "btn_Apply", "Apply")
        Assert.Contains("Successfully assign shifts.", head.Html)
        w.Get($"SelfshiftPage.aspx?SpecificMonth=01-June-{Y}")
        ' Asha's own calendar now shows the shift on day 16.
        Assert.Matches("16<br/>.*? Shift :Ess General", w.Html)
    End Sub

    <Fact>
    Public Sub HolidaysAndOptionalHolidays()
        Dim w = Login("ess.asha", "pw1")
        w.Get("HolidayPage.aspx")
        ' \w+day accepts any weekday name, so the check holds whichever weekday the date falls on.
        Assert.Matches($"<td>02-Jan-{Y}</td><td>\w+day</td><td>Ess Founders Day</td>", w.Html)
        ' The OtherHolidays postback moves to the optional holidays page, which lists only group
        ' 1302.
        w.Post("__EVENTTARGET", "OtherHolidays")
        Assert.EndsWith("/ESS/OtherHolidayPage.aspx", w.Url)
        Assert.Contains("Ess Harvest Day", w.Html)
        Assert.DoesNotContain("Ess Founders Day", w.Html)
    End Sub

    <Fact>
    Public Sub AttendanceLogsAndPunchRecordsForADateRange()
        Dim w = Login("ess.asha", "pw1")
        w.Get("AttendancelogsPage.aspx")
        w.Post("txt_FromDate", $"{Y}/06/01", "txt_ToDate", $"{Y}/06/30", "btnGo", "Go")
        ' The row shows the times and the 536 minutes stored by SQL.
        Assert.Contains($"<td>10-Jun-{Y}</td><td>09:05</td><td>18:01</td><td>536</td><td>Present</td>", w.Html)
        w.Get("PunchRecordPage.aspx")
        w.Post("txt_FromDate", $"{Y}/06/01", "txt_ToDate", $"{Y}/06/30", "btnGo", "Go")
        ' The punch row matches the device log's UserId ESS1 to Asha's code and name.
        Assert.Contains($"<td>10-Jun-{Y} 09:05:00</td><td>ESS1</td><td>Asha Rao</td><td>IN</td>", w.Html)
        ' July has no punches, so the grid shows its empty message.
        w.Post("txt_FromDate", $"{Y}/07/01", "txt_ToDate", $"{Y}/07/31", "btnGo", "Go")
        Assert.DoesNotContain("ESS1", w.Html)
        Assert.Contains("No Records Found", w.Html)
    End Sub

    <Fact>
    Public Sub CompanyDocumentAndPayslipAreDownloaded()
        Dim w = Login("ess.asha", "pw1")
        w.Get("CompanyDocument.aspx")
        ' Download$0 on the company document grid returns the stored text as the whole response.
        w.Post("__EVENTTARGET", "grdCompDoc", "__EVENTARGUMENT", "Download$0")
        Assert.Equal("handbook text", w.Html)
        w.Get("DownloadPayslip.aspx")
        ' Month 6 of Y lists the June payslip, and its first row is then downloaded.
        w.Post("drpMonth", "6", "drpYear", Y.ToString(), "btnGo", "Go")
        w.Post("__EVENTTARGET", "grdPayslip", "__EVENTARGUMENT", "Download$0")
        Assert.Equal("june pay text", w.Html)
    End Sub

End Class
