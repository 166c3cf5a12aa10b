''' <summary>Punch, leave and on-duty records of employees made through the pages, the leave summaries, and the refusals.</summary>
Public Class RecordsTests

    ' Made once through the pages: a company and department, a leave type of 10 days a year, a device and two employees (their internal Ids).
    Private Shared ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 6), Leave As String = "L" & Tag, Device As String = "D" & Tag
    ''' <summary>
    ''' Year is read once, when the class is first used, so every test builds its leave and on-duty
    ''' dates in the same year even if a run crosses New Year.
    ''' </summary>
    Private Shared ReadOnly Ann As String = "A" & Tag, Bob As String = "B" & Tag, Year As Integer = Now.Year
    ''' <summary>
    ''' The shared constructor fills these from each employee's edit link, and the tests build the
    ''' employee tab URLs from them; each is an empty string if AddEmployee found no link.
    ''' </summary>
    Private Shared AnnId, BobId As String

    ''' <summary>
    ''' This runs once before any test of the class. Each Get loads an add page so that the
    ''' following Post sends that page's form. The order matters: the department needs the company,
    ''' and the employees need the company, department, designation and employment type made before
    ''' them.
    ''' </summary>
    Shared Sub New()
        ' One admin client serves the whole setup, and its cookie keeps the session across every
        ' post.
        Dim w = Web.Admin()
        w.Get("/AddEdit/AddEditCompany.aspx")
        w.Post("txtCompanyName", "Co" & Tag, "btnOK", "Add")
        w.Get("/AddEdit/AddEditDepartment.aspx")
        w.Post("drpCompany", "=Co" & Tag, "txtDepartmentName", "Dept" & Tag, "txtGrade", "1", "btnOK", "Add")
        w.Get("/AddEdit/AddEditDesignation.aspx")
        w.Post("txtDesignation", "Des" & Tag, "txtGrade", "1", "btnOK", "Add")
        w.Get("/AddEdit/AddEditEmploymentType.aspx")
        w.Post("txtEmploymentType", "Emp" & Tag, "btnOK", "Add")
        w.Get("/AddEdit/AddEditLeaveType.aspx")
        w.Post("txtCode", Leave, "txtLeaveType", "Leave " & Tag, "txtYearlyLimit", "10", "txtCarryForwardLimit", "0", "btnOK", "Add")
        w.Get("/AddEdit/AddEditDevice.aspx")
        w.Post("txtDeviceName", Device, "txtSerialNumber", Device, "btnOK", "Add")
        ' Both codes hold Tag, so a search on Tag lists these two; the tests take grid row 0 as
        ' Ann and row 1 as Bob.
        AnnId = AddEmployee(w, Ann) : BobId = AddEmployee(w, Bob)
    End Sub

    ' Edits the record of the list row matching row with the pairs, sees the list show edited, then deletes it and sees it gone.
    Private Shared Sub EditThenDelete(ByVal w As Web, ByVal row As String, ByVal edited As String, ByVal saved As String, ByVal deleted As String, ByVal ParamArray pairs() As String)
        ' Follow takes the first table row that matches the pattern row and opens its Edit link.
        w.Follow(row, "Edit")
        ' Only the given pairs and the Save click are overridden; every other field keeps the
        ' value the edit form shows.
        w.Post(pairs.Concat({"btnOK", "Save"}).ToArray())
        ' saved and deleted are checked as plain substrings, while edited is a regular expression.
        Assert.Contains(saved, w.Html)
        w.Post("btnBack", "Back")
        Assert.Matches(edited, w.Html)
        ' The row is reopened through the edited pattern, so the delete hits the record that was
        ' just saved.
        w.Follow(edited, "Delete")
        w.Post("btnOK", "Delete")
        Assert.Contains(deleted, w.Html)
        w.Post("btnBack", "Back")
        Assert.DoesNotMatch(edited, w.Html)
    End Sub

    Private Shared Function AddEmployee(ByVal w As Web, ByVal code As String) As String
        w.Get("/AddEdit/employee/Addemployee.aspx")
        ' The company list's postback is raised first, so the "=Dept" lookup on the next Post
        ' reads the page returned for that company; an option that is not found posts an empty
        ' value.
        w.Post("drpCompny", "=Co" & Tag, "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpCompny")
        w.Post("txtEmployeeId", code, "txtEmployeeName", "Name " & code, "drpDepartment", "=Dept" & Tag,
             "drpDesignation", "=Des" & Tag, "drpEmployment", "=Emp" & Tag, "txtDOJ", "2024-02-03", "btnOK", "Save")
        w.Get("/EmployeeList.aspx")
        ' The search finds this employee, and the first EditEmployee link on the result carries
        ' the internal Id.
        w.Post("txtId", "'E'" & code, "btnGo", "Go")
        ' Returns the digits of the first match, or an empty string when no link matches.
        Return Regex.Match(w.Html, "EditEmployee.aspx\?EmployeeId=(\d+)").Groups(1).Value
    End Function

    ' Ticks the rows of the employees whose code holds Tag on AddPunchRecord, AddODRecord or AddLeaveRecord and clicks Add with the fields.
    Private Shared Sub AddForTagged(ByVal w As Web, ByVal page As String, ByVal rows As String, ByVal ParamArray pairs() As String)
        w.Get("/AddEdit/" & page & ".aspx")
        ' Searching on Tag lists only the employees whose code holds this run's Tag, so the
        ' indices in rows refer to Ann and Bob.
        w.Post("txtId", Tag, "btnGo", "Go")
        ' rows is a comma-separated list of grid row indices posted as the grid's value; for
        ' example "0,1" ticks both employees.
        w.Post({"Dg_Employees", rows, "btnOK", "Add"}.Concat(pairs).ToArray())
    End Sub

    Private Shared Function Rows(ByVal w As Web, ByVal text As String) As Integer
        ' Counts the table rows that hold text as a plain substring; Singleline lets a row span
        ' lines, and the lazy match ends each row at its first </tr>.
        Return Regex.Matches(w.Html, "<tr>.*?</tr>", RegexOptions.Singleline).Cast(Of Match)().Count(Function(m) m.Value.Contains(text))
    End Function

    ' A client on the list page whose Add (Admin.Master's button) has opened the page add.
    Private Shared Function AddFrom(ByVal list As String, ByVal add As String) As Web
        ' Url is the address of the final response, so the assert checks where the list's Add
        ' button actually led.
        Dim w = Web.Admin()
        w.Get(list)
        w.Post("btnAdd", "Add")
        Assert.EndsWith(add, w.Url)
        Return w
    End Function

    <Fact>
    Public Sub ManualPunchIsAddedListedEditedAndDeleted()
        Dim w = AddFrom("/PunchRecords.aspx", "/AddEdit/AddPunchRecord.aspx")
        ' Only row 0 (Ann) is ticked, and the device is picked by its shown name.
        AddForTagged(w, "AddPunchRecord", "0", "drpDeviceName", "=" & Device, "txtLogDate", "2025-06-02 09:15", "txtCode", "IN")
        Assert.Contains("Punch details added successfully.", w.Html)
        w.Get("/PunchRecords.aspx")
        w.Post("txtId", Ann, "txtFrom", "2025-06-01 00:00", "txtTo", "2025-06-30 00:00", "btnGo", "Go")
        ' Without Singleline each .* stays on one line, so the code, name, time, log code, device
        ' and Yes cells must appear in this order on a single line.
        Assert.Matches(Ann & "<.*Name " & Ann & "<.*09:15:00<.*IN<.*" & Device & "<.*Yes<", w.Html)
        ' The employee tab is opened with the same June range and the Manual log type so that the
        ' added punch is listed.
        w.Get("/AddEdit/employee/EmployeePunchRecords.aspx?EmployeeId=" & AnnId & "&EmpPunchFromDate=2025-06-01&EmpPunchToDate=2025-06-30&EmpPunchLogType=Manual")
        ' The punch moves from 09:15 to 09:45; the list must then show 09:45:00 and, after the
        ' delete, no row that matches it.
        EditThenDelete(w, "09:15:00", "09:45:00", "Punch details saved successfully.", "Record deleted successfully.", "txtLogDate", "2025-06-02 09:45")
    End Sub

    <Fact>
    Public Sub LeaveIsAddedFromTheEmployeeTabEditedAndDeleted()
        Dim w = Web.Admin()
        w.Get("/AddEdit/employee/EmployeeLeaveRecords.aspx?EmployeeId=" & BobId)
        ' The Add link is single-quoted, and HtmlDecode turns &amp; in its query back into &
        ' before the Get.
        w.Get(WebUtility.HtmlDecode(Regex.Match(w.Html, "href='([^']*)'>Add<").Groups(1).Value))
        w.Post("txtFromDate", Year & "-04-06", "txtToDate", Year & "-04-07", "drpLeaveType", "=" & Leave, "txtReason", "trip", "btnOK", "Add")
        Assert.Contains("Leave details added successfully.", w.Html)
        w.Post("btnBack", "Back")
        ' Full Day and Applied were not posted, so they are what the page records for a new leave.
        Assert.Matches(Year & "-04-06<.*" & Year & "-04-07<.*Leave " & Tag & "<.*Full Day<.*Applied<", w.Html)
        w.Get("/LeaveRecords.aspx")
        w.Post("txtId", Bob, "btnGo", "Go")
        Assert.Contains(">Name " & Bob & "<", w.Html)
        ' The lazy .*? keeps the edited pattern within the row of 6 April, which must now read 1/2
        ' Day and Approved.
        EditThenDelete(w, Year & "-04-06", Year & "-04-06<.*?1/2 Day</td><td>Approved<", "Leave details saved successfully.", "Leave Deleted successfully.",
            "drpValue", "1/2 Day", "drpLeaveStatus", "Approved")
    End Sub

    <Fact>
    Public Sub LeaveIsAddedFromTheListForSelectedEmployeesAndCountedInTheirSummaries()
        ' code names a leave type used only by this test, so the summaries' row for it counts just
        ' the two days added here.
        Dim w = AddFrom("/LeaveRecords.aspx", "/AddEdit/AddLeaveRecord.aspx"), code = "M" & Tag
        ' Clicking Add with no employee ticked must be refused.
        w.Post("btnOK", "Add")
        Assert.Contains("Please select Employee first", w.Html)
        w.Get("/AddEdit/AddEditLeaveType.aspx")
        w.Post("txtCode", code, "txtLeaveType", "Leave " & code, "txtYearlyLimit", "10", "txtCarryForwardLimit", "0", "btnOK", "Add")
        ' Rows 0 and 1 are ticked, so each employee gets an approved leave of 2 and 3 March, two
        ' days.
        AddForTagged(w, "AddLeaveRecord", "0,1", "txtFromDate", Year & "-03-02", "txtToDate", Year & "-03-03", "drpLeaveType", "=" & code, "drpLeaveStatus", "Approved")
        Assert.Contains("Leave details added successfully.", w.Html)
        w.Get("/LeaveRecords.aspx")
        w.Post("txtId", Tag, "btnGo", "Go")
        Assert.Equal(2, Rows(w, "<td>" & Year & "-03-02</td><td>" & Year & "-03-03</td><td>Leave " & code & "</td>"))
        For Each id In {AnnId, BobId}
            w.Get("/AddEdit/employee/EmployeeLeaveSummary.aspx?EmployeeId=" & id)
            ' Each summary row reads limit 10, taken 2, and balance 10 − 2 = 8.
            Assert.Matches(code & "<.*>10<.*>2<.*>8<", w.Html)
        Next
    End Sub

    <Fact>
    Public Sub LeaveSummaryShowsTakenAndBalanceAndIsRecalculated()
        Dim w = Web.Admin(), summary = "/AddEdit/employee/EmployeeLeaveSummary.aspx?EmployeeId=" & AnnId
        ' This is a three-day approved leave, 4 to 6 May, of the 10-day type made in setup.
        w.Get("/AddEdit/AddEditLeaveRecord.aspx?EmployeeId=" & AnnId)
        w.Post("txtFromDate", Year & "-05-04", "txtToDate", Year & "-05-06", "drpLeaveType", "=" & Leave, "drpLeaveStatus", "Approved", "btnOK", "Add")
        w.Get("/LeaveSummary.aspx")
        w.Post("txtId", Ann, "btnGo", "Go")
        ' Gets the column index of the header equal to Leave, or -1 when no header matches.
        Dim cell = Array.IndexOf(Regex.Matches(w.Html, "<th>([^<]*)</th>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray(), Leave)
        ' This is a lambda so that it reads w.Html again after each post. It finds Ann's row by
        ' her internal Id in the first cell and returns the cell at the header's index, which
        ' assumes one td per th.
        Dim value = Function() Regex.Matches(Regex.Match(w.Html, "<tr><td>" & AnnId & "</td>.*?</tr>").Value, "<td>([^<]*)</td>")(cell).Groups(1).Value
        Assert.Equal("3", value())
        ' Switching the radio list to Balance shows 10 − 3 = 7.
        w.Post("rbtn_Leaves", "Balance")
        Assert.Equal("7", value())
        w.Get(summary)
        Assert.Matches(Leave & "<.*>10<.*>3<.*>7<", w.Html)
        ' The negative lookahead stops the match from starting in an earlier row, so row holds
        ' only the row with Leave.
        Dim grid = "ctl00$ContentPlaceHolder1$grid1", row = Regex.Match(w.Html, "<tr>(?:(?!</tr>).)*>" & Leave & "<.*?</tr>").Value
        ' The 'e' argument taken from that row's link puts the grid row into edit mode.
        w.Post("__EVENTTARGET", grid, "__EVENTARGUMENT", Regex.Match(row, "'(e\d+)'").Groups(1).Value)
        ' Posts 12 into the field named with $3, using the 'u' argument of the page now in edit
        ' mode; the balance becomes 12 − 3 = 9.
        w.Post(grid & "$3", "12", "__EVENTTARGET", grid, "__EVENTARGUMENT", Regex.Match(w.Html, "'(u\d+)'").Groups(1).Value)
        Assert.Matches(Leave & "<.*>12<.*>3<.*>9<", w.Html)
        w.Post("__EVENTTARGET", grid, "__EVENTARGUMENT", Regex.Match(row, "'(e\d+)'").Groups(1).Value)
        ' A blank limit posted the same way leaves the summary at 12, 3 and 9.
        w.Post(grid & "$3", "", "__EVENTTARGET", grid, "__EVENTARGUMENT", Regex.Match(w.Html, "'(u\d+)'").Groups(1).Value)
        Assert.Matches(Leave & "<.*>12<.*>3<.*>9<", w.Html)
        w.Get("/AddEdit/employee/EmployeeLeaveRecords.aspx?EmployeeId=" & AnnId)
        w.Follow(Year & "-05-04", "Edit")
        ' A half day on the three-day leave halves its count: 1.5 taken, and 12 − 1.5 = 10.5 left.
        w.Post("drpValue", "1/2 Day", "btnOK", "Save")
        w.Get(summary)
        Assert.Matches(Leave & "<.*>12<.*>1.5<.*>10.5<", w.Html)
    End Sub

    <Fact>
    Public Sub OnDutyIsAddedForSelectedEmployeesApprovedEditedAndDeleted()
        Dim w = Web.Admin()
        ' Both employees get 9 and 10 February, in 10:00 and out 12:30; minutes that are not
        ' posted take the form's chosen option.
        AddForTagged(w, "AddODRecord", "0,1", "txtFromDate", Year & "-02-09", "txtToDate", Year & "-02-10", "drpInTimeHr", "10", "drpOutTimeHr", "12", "drpOutTimeMin", "30", "txtReason", "client")
        Assert.Contains("OD details added successfully.", w.Html)
        w.Get("/ODRecords.aspx")
        w.Post("txtId", Tag, "drpMonth", "2", "btnGo", "Go")
        ' 12:30 − 10:00 is 150 minutes, and two rows means one record per ticked employee for the
        ' two-day range.
        Assert.Equal(2, Rows(w, "<td>10:00</td><td>12:30</td><td>150</td><td>Applied</td>"))
        w.Follow(Ann, "Approve/Reject")
        w.Post("drpOnDutyStatus", "Approved", "txtApprovedBy", "Boss", "btnOK", "Save")
        Assert.Contains("Shift details saved successfully.", w.Html)
        w.Post("btnBack", "Back")
        ' Filtering on Approved leaves out Bob's record, which is still Applied.
        w.Post("txtId", Tag, "drpMonth", "2", "drpOnDutyStatus", "Approved", "btnGo", "Go")
        Assert.Matches(Ann & "<.*Approved<.*Boss<", w.Html)
        Assert.DoesNotContain(Bob, w.Html)
        w.Get("/AddEdit/employee/EmployeeOnDutyRecords.aspx?EmployeeId=" & BobId & "&EmpODMonth=2&EmpODYear=" & Year)
        ' Out hour 13 keeps minute 30, so 13:30 − 10:00 = 210 minutes.
        EditThenDelete(w, Year & "-02-09", ">210<", "Shift details saved successfully.", "OD Deleted successfully.", "drpOutTimeHr", "13")
    End Sub

    <Fact>
    Public Sub SecondPunchLeaveOrOnDutyAtTheSameTimeIsRefused()
        Dim w = Web.Admin()
        ' The same punch for Bob (row 1) is posted twice, and the second post must be refused.
        For i = 1 To 2
            AddForTagged(w, "AddPunchRecord", "1", "txtLogDate", "2025-07-01 08:00", "txtCode", "IN")
        Next
        Assert.Contains("Error: Duplicate Record.", w.Html)
        ' 3–5 and 5–6 August overlap on the 5th; the leave type stays at the form's choice.
        For Each days In {New String() {"-08-03", "-08-05"}, New String() {"-08-05", "-08-06"}}
            w.Get("/AddEdit/AddEditLeaveRecord.aspx?EmployeeId=" & BobId)
            w.Post("txtFromDate", Year & days(0), "txtToDate", Year & days(1), "btnOK", "Add")
        Next
        Assert.Contains("Error: Duplicate Record.", w.Html)
        ' 3–5 and 1–3 September overlap on the 3rd.
        For Each days In {New String() {"-09-03", "-09-05"}, New String() {"-09-01", "-09-03"}}
            AddForTagged(w, "AddODRecord", "1", "txtFromDate", Year & days(0), "txtToDate", Year & days(1), "drpInTimeHr", "10", "drpOutTimeHr", "11")
        Next
        Assert.Contains("Error: Duplicate Record.", w.Html)
        ' The duplicate is the first of the ticked employees.
        For Each ticked In {"0", "0,1"}
            AddForTagged(w, "AddODRecord", ticked, "txtFromDate", Year & "-09-10", "txtToDate", Year & "-09-10", "drpInTimeHr", "10", "drpOutTimeHr", "11")
        Next
        Assert.Contains("Error: Duplicate Record.", w.Html)
    End Sub

    <Fact>
    Public Sub WrongDatesAndTimesAndNoEmployeeAreRefused()
        Dim w = Web.Admin()
        w.Get("/AddEdit/AddEditLeaveRecord.aspx?EmployeeId=" & BobId)
        w.Post("txtFromDate", Year & "-10-05", "txtToDate", Year & "-10-04", "btnOK", "Add")
        Assert.Contains("From date of Leave cannot be greater than To Date.", w.Html)
        ' + binds tighter than &, so Year + 1 is added before it is joined to "-01-01"; with Year
        ' 2025 this posts 2026-01-01.
        w.Post("txtFromDate", Year & "-12-31", "txtToDate", Year + 1 & "-01-01", "btnOK", "Add")
        Assert.Contains("Leaves cannot be applied across year.", w.Html)
        AddForTagged(w, "AddODRecord", "1", "txtFromDate", Year & "-10-05", "txtToDate", Year & "-10-05", "drpInTimeHr", "11", "drpOutTimeHr", "10")
        Assert.Contains("In time must be less than Out time.", w.Html)
        w.Get("/AddEdit/AddPunchRecord.aspx")
        ' No search and no tick come before Add.
        w.Post("txtLogDate", "2025-07-02 08:00", "btnOK", "Add")
        Assert.Contains("Please select Employee first", w.Html)
    End Sub

    <Fact>
    Public Sub FrozenMonthRefusesPunchLeaveAndOnDuty()
        ' y is 19 years before the current year, so the freeze of March y falls in a past month.
        Dim w = Web.Admin(), y = (Now.Year - 19).ToString()
        w.Get("/AddEdit/AddEditfreezeattendance.aspx")
        ' The month's postback runs first, so the day list that the next post picks 20 from
        ' belongs to that month.
        w.Post("drpMonth", "03", "drpYear", y, "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpMonth")
        w.Post("drpDay", "20", "btnOK", "Add")
        ' Day 10 falls before the frozen 20th, and the message writes the date as day/Mon/year.
        AddForTagged(w, "AddPunchRecord", "0", "txtLogDate", y & "-03-10 08:00")
        Assert.Contains("Can't add/edit punch record for the day 10/Mar/" & y & " as attendance is already freezed.", w.Html)
        w.Get("/AddEdit/AddEditLeaveRecord.aspx?EmployeeId=" & AnnId)
        ' The leave from 19 to 22 March is refused and named by its first day.
        w.Post("txtFromDate", y & "-03-19", "txtToDate", y & "-03-22", "btnOK", "Add")
        Assert.Contains("Can't add/edit Leave record for the day 19/Mar/" & y, w.Html)
        AddForTagged(w, "AddODRecord", "0", "txtFromDate", y & "-03-20", "txtToDate", y & "-03-20", "drpInTimeHr", "10", "drpOutTimeHr", "11")
        Assert.Contains("Can't add/edit OD record for the day 20/Mar/" & y, w.Html)
        ' 21 March lies past the frozen day 20 and is accepted.
        AddForTagged(w, "AddODRecord", "0", "txtFromDate", y & "-03-21", "txtToDate", y & "-03-21", "drpInTimeHr", "10", "drpOutTimeHr", "11")
        Assert.Contains("OD details added successfully.", w.Html)
    End Sub

End Class
