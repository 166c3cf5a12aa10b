Imports System.Text.RegularExpressions

''' <summary>Employees: add, list filters, official and personal details, documents, payslips, audit log, department heads, delete.</summary>
Public Class EmployeesTests

    ' Posts the form back with fields named by control id.
    Private Shared Function Post(ByVal w As Web, ByVal ParamArray pairs() As String) As String
        Dim names = Regex.Matches(w.Html, "name=""([^""]+)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
        For i = 0 To pairs.Length - 1 Step 2
            pairs(i) = If(names.FirstOrDefault(Function(n) n.EndsWith("$" & pairs(i))), pairs(i))
        Next
        Return w.Post(pairs)
    End Function

    ' The value of the option shown as text in the page's select whose name ends with id.
    Private Shared Function Opt(ByVal w As Web, ByVal id As String, ByVal text As String) As String
        Dim sel = Regex.Match(w.Html, "<select[^>]*name=""[^""]*" & id & """.*?</select>", RegexOptions.Singleline).Value
        Return Regex.Match(sel, "value=""([^""]*)"">" & text & "<").Groups(1).Value
    End Function

    Private Shared Function Unique(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ' Adds an employee of company Acme, department Sales; returns its internal Id.
    Private Shared Function AddEmployee(ByVal w As Web, ByVal code As String, ByVal name As String) As String
        w.Get("/EmployeeList.aspx")
        Post(w, "btnAdd", "Add")
        Post(w, "drpCompny", Opt(w, "drpCompny", "Acme"), "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpCompny")
        Post(w, "txtEmployeeId", code, "txtEmployeeName", name, "drpDepartment", Opt(w, "drpDepartment", "Sales"), "drpDesignation", Opt(w, "drpDesignation", "Clerk"),
             "drpEmployment", Opt(w, "drpEmployment", "Permanent"), "txtDOJ", "2024-02-03", "btnOK", "Save")
        Assert.Contains("Employee details saved successfully.", w.Html)
        w.Get("/EmployeeList.aspx")
        Post(w, "txtId", "'E'" & code, "btnGo", "Go")
        Return Regex.Match(w.Html, "EditEmployee.aspx\?EmployeeId=(\d+)").Groups(1).Value
    End Function

    <Fact>
    Public Sub EmployeeIsAddedAndFoundByTheFilters()
        Dim w = Web.Admin(), code = Unique("E"), id = AddEmployee(w, code, "Ann Filter")
        Assert.NotEqual("", id)
        Assert.Contains("<td>" & code & "</td><td>Ann Filter</td><td>Acme</td><td>Sales</td><td>Clerk</td><td>Permanent</td>", w.Html)
    End Sub

    <Fact>
    Public Sub OfficialAndPersonalDetailsAreSavedAndAudited()
        Dim w = Web.Admin(), code = Unique("E"), id = AddEmployee(w, code, "Bob Edit")
        w.Get("/AddEdit/employee/EditEmployee.aspx?EmployeeId=" & id)
        File.WriteAllText("/tmp/e7.html", w.Html)
        Post(w, "txtEmployeeName", "Bob Edited", "drpDesignation", Opt(w, "drpDesignation", "Manager"), "txtCardNo", "777", "txtESSLoginId", code, "btnOK", "Save")
        File.WriteAllText("/tmp/e7b.html", w.Html)
        Assert.Contains("Employee details Saved successfully.", w.Html)
        w.Get("/AddEdit/employee/EditEmployee.aspx?EmployeeId=" & id)
        Assert.Contains("value=""Bob Edited""", w.Html)
        Assert.Contains("value=""777""", w.Html)
        Assert.Contains("value=""2024-02-03""", w.Html)
        w.Get("EditEmployeePersonal.aspx?EmployeeId=" & id)
        Post(w, "txtContactNo", "555-1", "txtDOB", "1990-05-06", "txtHobbies", "Chess", "btnOK", "Save")
        Assert.Contains("Employee Personal details Saved successfully.", w.Html)
        w.Get("EditEmployeePersonal.aspx?EmployeeId=" & id)
        Assert.Contains("value=""555-1""", w.Html)
        Assert.Contains("value=""1990-05-06""", w.Html)
        Assert.Contains("value=""Chess""", w.Html)
        w.Get("EmployeeAuditLog.aspx?EmployeeId=" & id)
        Assert.Matches("Personal details edited.*Official details edited.*Employee added", w.Html)
    End Sub

End Class
