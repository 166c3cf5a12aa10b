''' <summary>The master pages, reached from the main menu: add, list, edit and delete, and the rules they check.</summary>
Public Class MastersTests

    ''' <summary>Clicks a button with the fields given by id and value.</summary>
    Private Shared Sub Click(ByVal w As Web, ByVal button As String, ByVal ParamArray pairs() As String)
        ' The button's value is read from the current page's HTML, with name required before value
        ' in the tag. A button that is not on the page is posted with an empty value. The given
        ' pairs come before the button.
        Dim b = w.FullName(button)
        w.Post(pairs.Concat({b, Regex.Match(w.Html, "name=""" & Regex.Escape(b) & """[^>]*value=""([^""]*)""").Groups(1).Value}).ToArray())
    End Sub

    ''' <summary>Chooses a Main menu item and opens the page it puts in the frame.</summary>
    Private Shared Function Open(ByVal menu As String, Optional ByVal w As Web = Nothing) As Web
        ' Without a session, a new admin session is opened. Passing w keeps the records added in
        ' it on the same session.
        w = If(w, Web.Admin())
        w.Get("/Main.aspx")
        w.Post("osm", menu)
        ' The frame's src is HTML-decoded so that entities such as &amp; become real characters
        ' before it is fetched.
        w.Get(WebUtility.HtmlDecode(Regex.Match(w.Html, "<iframe[^>]*src=""([^""]*)""").Groups(1).Value))
        Return w
    End Function

    ''' <summary>Adds a record from its list (reached from the menu) by the Add button, finds it, renames it by Edit and deletes it by Delete; a * in the other values stands for the name.</summary>
    Private Shared Function AddEditDelete(ByVal menu As String, ByVal box As String, ByVal ParamArray more() As String) As Web
        Dim name = Web.Unique("T"), w = Open(menu)
        Click(w, "btnAdd")
        ' Each * in more becomes the record's name. LeaveTypes and ShiftTypes use this to make the
        ' code equal to the name.
        Click(w, "btnOK", {box, name}.Concat(more.Select(Function(v) v.Replace("*", name))).ToArray())
        Assert.Contains("added successfully", w.Html)
        Click(w, "btnBack")
        ' The row is found by the name as the whole text between '>' and '<', so a longer name
        ' that contains it does not match.
        w.Follow(">" & name & "<", "Edit")
        Click(w, "btnOK", box, name & "x")
        Assert.Contains("saved successfully", w.Html)
        Click(w, "btnBack")
        w.Follow(">" & name & "x<", "Delete")
        Click(w, "btnOK")
        Assert.Contains("deleted successfully", w.Html)
        Click(w, "btnBack")
        ' name is a prefix of name & "x", so this assertion also shows the renamed record is gone.
        Assert.DoesNotContain(name, w.Html)
        Return w
    End Function

    ''' <summary>The value of the option shown as text in the current page's lists.</summary>
    Private Shared Function Pick(ByVal w As Web, ByVal text As String) As String
        ' The whole page is searched, so the first option with that text in any list wins.
        Return Regex.Match(w.Html, "<option[^>]*value=""([^""]*)""[^>]*>" & text & "<").Groups(1).Value
    End Function

    ''' <summary>Adds a company through its add page; a leading "0" puts it first in the company lists.</summary>
    Private Shared Function AddCompany(ByVal w As Web, Optional ByVal name As String = Nothing) As String
        name = If(name, "0" & Web.Unique("T"))
        w.Get("/AddEdit/AddEditCompany.aspx")
        Click(w, "btnOK", "txtCompanyName", name)
        Return name
    End Function

    ''' <summary>
    ''' After menu and box, the values come in pairs of field name and posted value. "on" posts a
    ''' checkbox as checked.
    ''' </summary>
    <Theory>
    <InlineData("Designations", "txtDesignation", "txtGrade", "3")>
    <InlineData("EmploymentTypes", "txtEmploymentType")>
    <InlineData("HolidayGroups", "txtHolidayGroupName")>
    <InlineData("ShiftRosters", "txtShiftRosterName")>
    <InlineData("Holidays", "txtHolidayName", "txtHolidayDate", "25/Dec/2026")>
    <InlineData("LeaveTypes", "txtLeaveType", "txtCode", "*", "txtYearlyLimit", "12", "txtCarryForwardLimit", "5", "chkBxPaidLeave", "on")>
    <InlineData("ShiftTypes", "txtShiftName", "txtCode", "*", "drpInTimeHr", "09", "drpOutTimeHr", "18", "chkBreak1", "on", "drpBreak1InTimeHr", "13", "drpBreak1OutTimeHr", "14")>
    <InlineData("AttendanceRules", "txtAttendanceRule", "txtLateGrace", "10", "txtEarlyGrace", "5", "txtHalfDayTime", "240", "txtFullDayTime", "120", "ddlWeeklyOff1", "Sunday", "chkW1C1", "on")>
    Public Sub AddListEditDelete(ByVal menu As String, ByVal box As String, ByVal ParamArray more() As String)
        AddEditDelete(menu, box, more)
    End Sub

    <Fact>
    Public Sub DepartmentsOfACompany()
        ' The company is added in its own session. AddEditDelete opens a new one through Open, so
        ' only the stored company carries over.
        AddCompany(Web.Admin())
        AddEditDelete("Departments", "txtDepartmentName", "txtGrade", "1", "txtCode", "D1")
    End Sub

    <Fact>
    Public Sub CompanyWithLogoAndDocuments()
        Dim name = Web.Unique("T"), w = Open("Companies")
        Click(w, "btnAdd")
        Click(w, "btnOK", "txtCompanyName", name, "txtDescription", "Head office")
        Assert.Contains("Company details added successfully.", w.Html)
        Click(w, "btnBack")
        w.Follow(">" & name & "<", "Edit")
        Assert.Contains("noCompanyLogo.jpg", w.Html)
        ' A 4×4 PNG is built in memory and uploaded together with the rename.
        Dim png As New MemoryStream
        Using b As New System.Drawing.Bitmap(4, 4)
            b.Save(png, System.Drawing.Imaging.ImageFormat.Png)
        End Using
        w.Upload("fileUploadImg", "logo.png", png.ToArray(), "txtCompanyName", name & "x", "btnOK", "Save")
        Assert.Contains("Company details saved successfully.", w.Html)
        Click(w, "btnBack")
        w.Follow(">" & name & "x<", "Edit")
        ' After the upload, the edit page shows the logo as an inline base64 data URI of type
        ' image/jpg instead of the placeholder at 212.
        Assert.Contains("data:image/jpg;base64,", w.Html)
        Click(w, "btnBack")
        w.Follow(">" & name & "x<", "Documents")
        ' The documents page address is kept because the download at 233 replaces w.Html with the
        ' file's content.
        Dim docs = w.Url
        Click(w, "btnOK")
        w.Upload("docFileUpload", "policy.txt", Text.Encoding.UTF8.GetBytes("leave policy"), "txtDocumentName", "Policy", "txtDocumentDate", "2026-01-05", "btnOK", "Add")
        Assert.Contains("Document details added successfully.", w.Html)
        Click(w, "btnBack")
        ' The date is posted as 2026-01-05 and listed as 05/Jan/2026.
        Assert.Contains("05/Jan/2026", w.Html)
        w.Follow(">Policy<", "Edit")
        Click(w, "btnOK", "txtDocumentName", "Rules")
        Assert.Contains("Document details saved successfully.", w.Html)
        Click(w, "btnDownload")
        Assert.Equal("leave policy", w.Html)
        w.Get(docs)
        ' The delete link is a __doPostBack call with argument d0. Posting its target and argument
        ' replays that click.
        Dim del = Regex.Match(w.Html, "__doPostBack\('([^']*)','(d0)'\)")
        w.Post("__EVENTTARGET", del.Groups(1).Value, "__EVENTARGUMENT", del.Groups(2).Value)
        Assert.DoesNotContain("Rules", w.Html)
        ' The table header stays after its only row is removed.
        Assert.Contains("<th>Document</th><th>Date</th>", w.Html)
        Click(w, "btnBack")
        w.Follow(">" & name & "x<", "Delete")
        Click(w, "btnOK")
        Assert.Contains("Company deleted successfully.", w.Html)
    End Sub

    <Fact>
    Public Sub MasterSettingsDefaultShiftAndRule()
        Dim w = Open("MasterSettings")
        Click(w, "btnShiftSave", "txtShiftName", "Day shift", "drpInTimeHr", "08")
        Assert.Contains("Shift details saved successfully.", w.Html)
        ' The page is fetched again so the checks see stored values, not the fields echoed back by
        ' the postback.
        w.Get(w.Url)
        Assert.Contains("value=""Day shift""", w.Html)
        Assert.Contains("<option selected=""selected"" value=""08"">", w.Html)
        w.Get(WebUtility.HtmlDecode(Regex.Match(w.Html, "href=""([^""]*)"">Default Attendance Rule").Groups(1).Value))
        Click(w, "btnAttRulesSave", "txtLateGrace", "15", "ddlWeeklyOff1", "Sunday")
        Assert.Contains("Attendance Rule details saved successfully.", w.Html)
        w.Get(w.Url)
        Assert.Contains("value=""15""", w.Html)
        Assert.Contains("<option selected=""selected"" value=""Sunday"">", w.Html)
    End Sub

    <Fact>
    Public Sub FreezeAndUnfreezeAMonth()
        ' Next(40) gives 0 to 39, so the year falls between 20 years back and 19 years ahead.
        Dim w = Open("FreezeAttendance"), year = (Now.Year - 20 + New Random().Next(40)).ToString()
        Click(w, "btnAdd")
        ' The month and year are posted through drpMonth's postback before OK sends the day.
        w.Post("drpMonth", "02", "drpYear", year, "__EVENTTARGET", w.FullName("drpMonth"))
        Click(w, "btnOK", "drpDay", "15")
        Assert.Contains("Record details added successfully.", w.Html)
        Click(w, "btnBack")
        w.Follow(">" & year & "<", "Edit")
        Assert.Contains("<option selected=""selected"" value=""15"">", w.Html)
        Click(w, "btnOK", "drpDay", "20")
        Assert.Contains("Record saved successfully.", w.Html)
        Click(w, "btnBack")
        ' The list shows the edited day, 20.
        Assert.Contains(">20<", w.Html)
        w.Follow(">" & year & "<", "Delete")
        Click(w, "btnOK")
        Assert.Contains("Record deleted successfully.", w.Html)
        Click(w, "btnBack")
        Assert.DoesNotContain(">" & year & "<", w.Html)
    End Sub

    <Fact>
    Public Sub BlankNamesAreRefused()
        Dim w = Web.Admin()
        w.Get("/AddEdit/AddEditCompany.aspx")
        Click(w, "btnOK", "txtDescription", "no name")
        Assert.Contains("Company name cannot be blank.", w.Html)
        AddCompany(w)
        w.Get("/AddEdit/AddEditDepartment.aspx")
        ' A name made only of spaces is refused like an empty one.
        Click(w, "btnOK", "txtDepartmentName", "  ", "txtGrade", "1")
        Assert.Contains("Department Name cannot be Blank", w.Html)
        w.Get("/AddEdit/AddEditShiftType.aspx")
        ' A shift with a name but no code is refused.
        Click(w, "btnOK", "txtShiftName", "Night", "drpOutTimeHr", "18")
        Assert.Contains("Shift Code cannot be blank", w.Html)
    End Sub

    <Fact>
    Public Sub DuplicatesAreRefused()
        Dim w = Web.Admin(), company = AddCompany(w), name = Web.Unique("T")
        AddCompany(w, company)
        Assert.Contains("Error: Duplicate Company name.", w.Html)
        ' The order matters: the first pass adds the department, and the second pass posts the
        ' same name and is refused.
        For Each expected In {"Department details added successfully.", "Error: Duplicate Department name."}
            w.Get("/AddEdit/AddEditDepartment.aspx")
            Click(w, "btnOK", "txtDepartmentName", name, "txtGrade", "1")
            Assert.Contains(expected, w.Html)
        Next
        ' The two shifts have different names but the same code. Only the second response is
        ' checked, and it is refused as a duplicate.
        For Each shift In {"First", "Second"}
            w.Get("/AddEdit/AddEditShiftType.aspx")
            Click(w, "btnOK", "txtShiftName", shift & name, "txtCode", name, "drpOutTimeHr", "18")
        Next
        Assert.Contains("Error: Duplicate Shift.", w.Html)
    End Sub

    <Fact>
    Public Sub RecordsInUseAreKept()
        Dim w = Web.Admin(), company = AddCompany(w), group = Web.Unique("T")
        w.Get("/AddEdit/AddEditDepartment.aspx")
        ' Pick reads the company's value from the department page before Click posts, tying Sales
        ' to that company.
        Click(w, "btnOK", "txtDepartmentName", "Sales", "txtGrade", "1", "drpCompany", Pick(w, company))
        Open("Companies", w)
        w.Follow(">" & company & "<", "Delete")
        Click(w, "btnOK")
        Assert.Contains("Records with this Company exist. Unable to delete.", w.Html)
        w.Get("/AddEdit/AddEditHolidayGroup.aspx")
        Click(w, "btnOK", "txtHolidayGroupName", group)
        w.Get("/AddEdit/AddEditHoliday.aspx")
        Click(w, "btnOK", "txtHolidayName", "Founders", "txtHolidayDate", "01/May/2026", "drpHolidayGroup", Pick(w, group))
        Assert.Contains("Holiday details added successfully.", w.Html)
        Open("HolidayGroups", w)
        w.Follow(">" & group & "<", "Delete")
        Click(w, "btnOK")
        Assert.Contains("Holidays in this Holiday Group exist. Unable to delete.", w.Html)
        Click(w, "btnBack")
        ' For the default group, following Delete alone shows the refusal, with no OK clicked.
        w.Follow(">General Holidays<", "Delete")
        Assert.Contains("Cannot edit/delete this default group.", w.Html)
    End Sub

End Class
