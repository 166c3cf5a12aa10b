''' <summary>Imports of employees (CSV and Excel), shifts and leave balances, and the exports that list what they wrote.</summary>
Public Class ImportsTests

    ''' <summary>
    ''' Prefix joined to every field name posted to the content pages in this class; the login page
    ''' at 86 and 87 posts its bare names instead.
    ''' </summary>
    Private Const P As String = "ctl00$ContentPlaceHolder1$"

    Private Shared Function Data(ByVal name As String) As Byte()
        ' Test files are read from a data folder three levels above the test run's base directory.
        Return File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../data", name))
    End Function

    ' The value of the option shown as text in the select whose name ends with id.
    Private Shared Function Opt(ByVal w As Web, ByVal id As String, ByVal text As String) As String
        ' The pattern takes the select whose name attribute ends with id, up to its first closing
        ' tag. Singleline lets the dot span the newlines between options. id is inserted
        ' unescaped, so it is matched as pattern syntax.
        Dim sel = Regex.Match(w.Html, "<select[^>]*name=""[^""]*" & id & """.*?</select>", RegexOptions.Singleline).Value
        ' Only an option whose text is exactly text, followed at once by '<', matches. When
        ' nothing matches, Groups(1).Value is the empty string, so a missing option becomes an
        ' empty posted value rather than an exception.
        Return Regex.Match(sel, "value=""([^""]*)"">" & text & "<").Groups(1).Value
    End Function

    ' A new company with a department Sales; returns the company's id.
    Private Shared Function NewCompany(ByVal w As Web) As String
        Dim name = Web.Unique("C")
        w.Get("/AddEdit/AddEditCompany.aspx")
        w.Post(P & "txtCompanyName", name, P & "btnOK", "Add")
        w.Get("/AddEdit/AddEditDepartment.aspx")
        ' The company's value is read from the department page's own list, so the company must be
        ' added before this page is fetched.
        w.Post(P & "drpCompany", Opt(w, "drpCompany", name), P & "txtDepartmentName", "Sales", P & "txtGrade", "0", P & "btnOK", "Add")
        w.Get("/ImportEmployees.aspx")
        ' The id comes from the import page's drpCompny list, because that is the page the import
        ' helpers post back to.
        Return Opt(w, "drpCompny", name)
    End Function

    ' Chooses the company, which fills the department list; returns the value of the department called dept.
    Private Shared Function Choose(ByVal w As Web, ByVal company As String, ByVal dept As String) As String
        ' Setting __EVENTTARGET to the list replays its auto postback, so the server returns the
        ' page with the chosen company's departments for Opt to read.
        w.Post(P & "drpCompny", company, "__EVENTTARGET", P & "drpCompny")
        Return Opt(w, "drpDepartment", dept)
    End Function

    Private Shared Function ImportCsv(ByVal w As Web, ByVal company As String, ByVal csv As String) As String
        w.Get("/ImportEmployees.aspx")
        ' Choose runs while the argument list is evaluated, before Upload sends anything. Its
        ' postback therefore follows the fresh Get, and the upload carries the department value
        ' from the refilled list. ASCII encoding turns any non-ASCII character in csv into '?'.
        Return w.Upload(P & "fileUpload", "staff.csv", Text.Encoding.ASCII.GetBytes(csv), P & "drpDepartment", Choose(w, company, "Sales"), P & "btnOK", "OK")
    End Function

    ' Downloads an export page's file of the company (and department) as text.
    Private Shared Function Export(ByVal w As Web, ByVal page As String, ByVal company As String, ByVal file As String, Optional ByVal dept As String = Nothing) As String
        w.Get(page)
        ' With no dept, an empty department is posted and no postback happens. Otherwise Choose's
        ' postback runs first, as in ImportCsv. Callers read the returned file through w.Html.
        Return w.Post(P & "drpCompny", company, P & "drpDepartment", If(dept Is Nothing, "", Choose(w, company, dept)), P & "txtFileName", file, P & "btnOK", "OK")
    End Function

    Private Shared Function Upload(ByVal w As Web, ByVal page As String, ByVal company As String, ByVal file As String) As String
        w.Get(page)
        ' file serves both as the uploaded file name and as the name of the data file that is
        ' read.
        Return w.Upload(P & "fileUpload", file, Data(file), P & "drpCompny", company, P & "btnOK", "OK")
    End Function

    <Fact>
    Public Sub CsvAddsAndUpdatesEmployeesCreatingTheirMastersAndIsExported()
        ' u is appended to employee ids and to the new master names, so each run posts its own
        ' values.
        Dim w = Web.Admin(), c = NewCompany(w), u = Web.Unique("")
        ' Row 1 uses existing masters. Row 2 names a department, designation and type suffixed
        ' with u, and has a quoted name that contains a comma. Row 3 has no EmployeeId. The
        ' expected count of two inserts shows that row 3 is skipped.
        ImportCsv(w, c, "SL,EmployeeId,EmployeeName,DepartmentName,Designation,EmploymentType,EmployeeSex,DOJ" & vbLf &
                  "1,A" & u & ",Asha Rao,Sales,Manager,Permanent,female,2020-01-15" & vbLf &
                  "2,B" & u & ",""Ravi, K"",Stores " & u & ",Clerk " & u & ",Contract " & u & ",m," & vbLf & "3,,No Id,Sales,,,," & vbLf)
        Assert.Contains("Records Inserted: 2  and Records Updated: 0.", w.Html)
        ' The same id B with a new name counts as an update, not an insert. The Stores department
        ' it was given before is kept, as the export at 62 shows.
        ImportCsv(w, c, "SL,EmployeeId,EmployeeName" & vbLf & "1,B" & u & ",Ravi Kumar" & vbLf)
        Assert.Contains("Records Inserted: 0  and Records Updated: 1.", w.Html)
        ' With no DepartmentName column, C goes to Sales, the department chosen on the form; 66
        ' checks this.
        ImportCsv(w, c, "SL,EmployeeId,EmployeeName" & vbLf & "1,C" & u & ",Chandra" & vbLf)
        ' Exporting only the Stores department lists B and leaves out A, who is in Sales. Rows in
        ' the export end in CRLF.
        Export(w, "/ExportEmployees.aspx", c, "staff.csv", "Stores " & u)
        Assert.StartsWith("SL,EmployeeId,EmployeeName,DepartmentName,Designation,EmploymentType,", w.Html)
        Assert.Contains(vbCrLf & "1,B" & u & ",Ravi Kumar,Stores " & u & ",Clerk " & u & ",Contract " & u & ",", w.Html)
        Assert.DoesNotContain("A" & u, w.Html)
        Export(w, "/ExportEmployees.aspx", c, "staff.csv", "Sales")
        ' Five empty fields sit between EmploymentType and DOJ for the columns the CSV never gave.
        Assert.Contains(",A" & u & ",Asha Rao,Sales,Manager,Permanent,,,,,2020-01-15,", w.Html)
        Assert.Contains(",C" & u & ",Chandra,Sales,", w.Html)
    End Sub

    <Fact>
    Public Sub CsvWithoutSlFirstOrWithoutEmployeeIdIsRefused()
        Dim w = Web.Admin(), c = NewCompany(w)
        ' A header is refused when SL is not first, and also when SL is first but no EmployeeId
        ' column is present.
        ImportCsv(w, c, "EmployeeId,SL" & vbLf & "X1,1" & vbLf)
        Assert.Contains("First Column of CSV file should be SL", w.Html)
        ImportCsv(w, c, "SL,Code" & vbLf & "1,X1" & vbLf)
        Assert.Contains("EmployeeId column is must.", w.Html)
    End Sub

    <Fact>
    Public Sub OfficialThenPersonalDetailsAreImportedFromExcelAndExported()
        Dim w = Web.Admin(), c = NewCompany(w)
        Upload(w, "/ImportEmployeesOfficial.aspx", c, "EmployeeOfficial.xlsx")
        Assert.Contains("Total 2 Employee official details imported.<", w.Html)
        ' The import gives each employee a login of its id and no role, which heads no department.
        Dim l As New Web
        ' A separate session is used, so the admin session in w stays logged in.
        l.Get("Default.aspx")
        ' Posting the login type as __EVENTTARGET replays that list's postback before the login
        ' fields are sent.
        l.Post("drpLoginType", "Employee", "__EVENTTARGET", "drpLoginType")
        Assert.Contains("You Don't have Permission to access", l.Post("txtLogin", "X101", "txtPassword", "X101", "rbtn", "Department Head", "btnLogin", "Login"))
        Upload(w, "/ImportEmployeesPersonal.aspx", c, "EmployeePersonal.xls")
        ' The personal file has two rows. One is imported, and X999 is reported in the error table
        ' because it has no official record.
        Assert.Contains("Total 1 Employee personal details imported.Some error occured", w.Html)
        Assert.Contains("<td>X999</td><td>&nbsp;</td><td>2</td><td>First add official details</td>", w.Html)
        Export(w, "/ExportEmployeesOfficial.aspx", c, "o.xls")
        Assert.Equal({"EmployeeId", "EmployeeName", "EmployeeSex", "BloodGroup", "DepartmentName", "EmployeeStatus", "Designation", "Shift", "EmploymentType", "AttendanceRule",
                      "DOJ", "DOC", "DOR", "OfficialEmail", "CardFacilityCode", "CardNumber", "AccessPassword", "OptionalHolidayGroup1", "OptionalHolidayGroup2"}, w.Html.Split(vbLf(0))(0).Split(vbTab(0)))
        Assert.Contains(vbLf & "X101" & vbTab & "Asha Rao" & vbTab & "F" & vbTab & "O+" & vbTab & "Sales" & vbTab & "Active" & vbTab & "Manager", w.Html)
        Assert.Contains("2020-01-15" & vbTab & "1900-01-01" & vbTab & "3000-01-01" & vbTab & "asha@acme.test" & vbTab & "12" & vbTab & "3456" & vbTab & "1234", w.Html)
        ' X104 has no blood group, so two tabs follow F.
        Assert.Contains(vbLf & "X104" & vbTab & "Mina Das" & vbTab & "F" & vbTab & vbTab & "Marketing" & vbTab & "Active" & vbTab & "Analyst", w.Html)
        Export(w, "/ExportEmployeesPersonal.aspx", c, "p.xls")
        Assert.Contains(vbLf & "X104" & vbTab & "555-0104" & vbTab & vbTab & "mina@home.test" & vbTab & vbTab & "Raj Das" & vbTab & vbTab & "1995-04-20" & vbTab & "0" & vbTab & "1" & vbTab & "2 Lake Rd", w.Html)
    End Sub

    <Fact>
    Public Sub MonthShiftsAreImportedFromExcelAndExported()
        Dim w = Web.Admin(), c = NewCompany(w)
        ' X101 is created first so the shift import can find it. X999 is never created, which
        ' gives the second error row.
        ImportCsv(w, c, "SL,EmployeeId" & vbLf & "1,X101" & vbLf)
        w.Get("/AddEdit/AddEditShiftType.aspx")
        ' GS is the only shift code added, so NS in the file is refused at 110.
        w.Post(P & "txtShiftName", "General", P & "txtCode", "GS", P & "drpInTimeHr", "09", P & "drpOutTimeHr", "18", P & "btnOK", "Add")
        ' Month and year go in the query string, not in the posted fields.
        w.Get("/ImportEmployeesShift.aspx?Month=2&Year=2026")
        w.Upload(P & "fileUpload", "EmployeeShift.xlsx", Data("EmployeeShift.xlsx"), P & "btnOK", "OK")
        Assert.Contains("Total 1 Employee shift details imported.Some error occured", w.Html)
        Assert.Contains("<td>X101</td><td>1</td><td>2026-02-03</td><td>NS</td><td>Shiftcode not found</td>", w.Html)
        Assert.Contains("<td>X999</td><td>2</td><td>&nbsp;</td><td>&nbsp;</td><td>EmployeeId not found in database</td>", w.Html)
        Export(w, "/ExportEmployeesShift.aspx?CompanyId=" & c & "&Year=2026&Month=2", Nothing, "s.xls")
        ' The header lists days 1 to 31 even for February 2026. X101 has GS on days 1 and 2, and
        ' day 3's NS was refused. The 29 trailing tabs give 1 + 2 + 29 = 32 fields, which is
        ' EmployeeId plus 31 days.
        Assert.Equal("EmployeeId" & vbTab & String.Join(vbTab, Enumerable.Range(1, 31)) & vbLf & "X101" & vbTab & "GS" & vbTab & "GS" & New String(vbTab(0), 29) & vbLf, w.Html)
    End Sub

    <Fact>
    Public Sub LeaveBalancesAreAddedToTheYearlyLimit()
        ' Substring(0, 5) needs Unique("") to return at least five characters. Next(100000,
        ' 999999) gives a six-digit id from 100000 to 999998.
        Dim w = Web.Admin(), c = NewCompany(w), code = "L" & Web.Unique("").Substring(0, 5), emp = CStr(New Random().Next(100000, 999999))
        w.Get("/AddEdit/AddEditLeaveType.aspx")
        w.Post(P & "txtCode", code, P & "txtLeaveType", code, P & "txtYearlyLimit", "12", P & "txtCarryForwardLimit", "0", P & "btnOK", "Add")
        ImportCsv(w, c, "SL,EmployeeId,EmployeeName" & vbLf & "1," & emp & ",Num One" & vbLf)
        w.Get("/ImportEmployeesLeaveBalance.aspx?Year=" & Date.Today.Year)
        ' The header needs EmployeeId, EmployeeName and then one column per leave code. Here 2.5
        ' days are given for the new code.
        w.Upload(P & "fileUpload", "balance.csv", Text.Encoding.ASCII.GetBytes("EmployeeId,EmployeeName," & code & vbLf & emp & ",Num One,2.5" & vbLf), P & "btnOK", "OK")
        Assert.Contains("alert('Total 1employees Leave balance Imported Successfully')", w.Html)
        ' A header without a leave code column is refused, and the balance is not added again.
        w.Upload(P & "fileUpload", "balance.csv", Text.Encoding.ASCII.GetBytes("EmployeeId,Days" & vbLf & emp & ",1" & vbLf), P & "btnOK", "OK")
        Assert.Contains("alert('File Header does not Valid.')", w.Html)
        w.Get("/EmployeeList.aspx")
        w.Post(P & "txtId", "'E'" & emp, P & "btnGo", "Go")
        ' The first EditEmployee link in the search result supplies the numeric id for the summary
        ' page.
        w.Get("/AddEdit/employee/EmployeeLeaveSummary.aspx?EmployeeId=" & Regex.Match(w.Html, "EditEmployee.aspx\?EmployeeId=(\d+)").Groups(1).Value)
        ' The yearly limit of 12 plus the imported 2.5 gives 14.5.
        Assert.Contains("<td>" & code & "</td><td>" & code & "</td><td>14.5</td><td>0</td><td>14.5</td>", w.Html)
    End Sub

End Class
