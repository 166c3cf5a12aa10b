''' <summary>Employees: add, list filters, official and personal details, documents, payslips, audit log, department heads, delete.</summary>
Public Class EmployeesTests

    ' Masters made once through their pages: a company with two departments, two designations, an employment type.
    Private Shared ReadOnly Co As String = Web.Unique("Co"), Dept As String = Web.Unique("Dept"), Dept2 As String = Web.Unique("Dept"),
        Clerk As String = Web.Unique("Clerk"), Manager As String = Web.Unique("Mgr"), Perm As String = Web.Unique("Perm")

    ''' <summary>
    ''' The shared constructor runs once, before the first test creates an instance, so every test
    ''' can pick these masters by their text. Each add page is fetched before its post. The company
    ''' must exist before its departments are posted with its option value.
    ''' </summary>
    Shared Sub New()
        Dim w = Web.Admin()
        w.Get("/AddEdit/AddEditCompany.aspx")
        w.Post("txtCompanyName", Co, "btnOK", "Add")
        For Each d In {Dept, Dept2}
            w.Get("/AddEdit/AddEditDepartment.aspx")
            ' Opt reads the company's value from the department page just fetched, so the company
            ' must already be listed in that page's select.
            w.Post("drpCompany", Opt(w, "drpCompany", Co), "txtDepartmentName", d, "txtGrade", "1", "btnOK", "Add")
        Next
        For Each g In {Clerk, Manager}
            w.Get("/AddEdit/AddEditDesignation.aspx")
            w.Post("txtDesignation", g, "txtGrade", "1", "btnOK", "Add")
        Next
        w.Get("/AddEdit/AddEditEmploymentType.aspx")
        w.Post("txtEmploymentType", Perm, "btnOK", "Add")
    End Sub

    ' The value of the option shown as text in the select whose id is id.
    Private Shared Function Opt(ByVal w As Web, ByVal id As String, ByVal text As String) As String
        ' The select is found by a name ending in "$" and the id, and the lazy match with
        ' Singleline stops at its first closing tag. Both id and text go into the patterns
        ' unescaped, so they are read as regex syntax.
        Dim sel = Regex.Match(w.Html, "<select[^>]*name=""[^""]*\$" & id & """.*?</select>", RegexOptions.Singleline).Value
        ' The value must sit right before ">", and the text must run exactly up to "<", so "Dept1"
        ' does not match "Dept12". With <option value="5">Co1</option> and text Co1, the result is
        ' "5". With no match the group is empty, so an empty string is returned.
        Return Regex.Match(sel, "value=""([^""]*)"">" & text & "<").Groups(1).Value
    End Function

    ' Opens the link called text in the row showing cell of the employee's tab page (its payslips of 2025).
    Private Shared Sub FollowTab(ByVal w As Web, ByVal page As String, ByVal id As String, ByVal cell As String, ByVal text As String)
        w.Get("/AddEdit/employee/" & page & ".aspx?EmployeeId=" & id)
        ' Payslip tabs list one year at a time, so the year box is posted as a postback for 2025
        ' before any row can be followed.
        If page.Contains("Payslip") Then w.Post("drpPayslipYear", "2025", "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpPayslipYear")
        ' The cell text is wrapped in ">" and "<", so it must be the whole content of its cell.
        w.Follow(">" & cell & "<", text)
    End Sub

    ' The employee list filtered by the pairs (ids of the filter boxes, and for lists the text of the choice).
    Private Shared Function List(ByVal w As Web, ByVal ParamArray pairs() As String) As String
        ' Each call starts from a fresh list page, so no filter carries over from an earlier call.
        w.Get("/EmployeeList.aspx")
        ' The department box only offers the chosen company's departments, so when a department
        ' filter is asked for, the company is posted first with a postback.
        If pairs.Contains("drpDepartment") Then w.Post("drpCompny", Opt(w, "drpCompny", Co), "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpCompny")
        ' pairs must hold an even count of entries, or pairs(i + 1) runs past the end. For List(w,
        ' "txtName", "Ann1", "drpDesignation", "Mgr1"), the designation text is replaced by its
        ' option value and txtName is posted as given.
        For i = 0 To pairs.Length - 1 Step 2
            If pairs(i).StartsWith("drp") Then pairs(i + 1) = Opt(w, pairs(i), pairs(i + 1))
        Next
        ' Go is appended last. The response of this post is returned, and callers also read it
        ' afterwards through w.Html.
        Return w.Post(pairs.Concat({"btnGo", "Go"}).ToArray())
    End Function

    ' Adds an employee from the list's Add button and returns its internal Id.
    Private Shared Function AddEmployee(ByVal w As Web, ByVal code As String, ByVal name As String, Optional ByVal inDept As String = Nothing, Optional ByVal asDesig As String = Nothing) As String
        w.Get("/EmployeeList.aspx")
        ' The Add button leads to the add form. The company postback then fills the department
        ' list before the rest of the form is posted.
        w.Post("btnAdd", "Add")
        w.Post("drpCompny", Opt(w, "drpCompny", Co), "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpCompny")
        ' Department and designation default to Dept and Clerk when not given. The join date
        ' 2024-02-03 is the value checked later on the edit page.
        w.Post("txtEmployeeId", code, "txtEmployeeName", name, "drpDepartment", Opt(w, "drpDepartment", If(inDept, Dept)), "drpDesignation", Opt(w, "drpDesignation", If(asDesig, Clerk)),
             "drpEmployment", Opt(w, "drpEmployment", Perm), "txtDOJ", "2024-02-03", "btnOK", "Save")
        Assert.Contains("Employee details saved successfully.", w.Html)
        ' The list is filtered on the id box so that the new employee's row is on the page.
        List(w, "txtId", "'E'" & code)
        ' The first EditEmployee link on the filtered page gives the internal Id, which differs
        ' from the code typed as employee id. If no row matched, an empty string is returned.
        Return Regex.Match(w.Html, "EditEmployee.aspx\?EmployeeId=(\d+)").Groups(1).Value
    End Function

    <Fact>
    Public Sub EmployeesAreFoundByTheFiltersAndDeleted()
        Dim w = Web.Admin(), name = Web.Unique("Ann"), a = Web.Unique("E"), b = Web.Unique("E")
        w.Get("Main.aspx")
        ' Posting osm with EmployeeList on the main page is expected to load the list into a
        ' frame.
        Assert.Contains("src=""EmployeeList.aspx""", w.Post("osm", "EmployeeList"))
        AddEmployee(w, a, name & " A")
        ' A is in Dept as Clerk and B is in Dept2 as Manager, so each filter below picks out one
        ' of them.
        AddEmployee(w, b, name & " B", Dept2, Manager)
        ' name is a prefix shared by both names, so the name filter is expected to count both
        ' employees.
        Assert.Contains("of 2 records", List(w, "txtName", name))
        Assert.Contains("<td>" & a & "</td><td>" & name & " A</td><td>" & Co & "</td><td>" & Dept & "</td><td>" & Clerk & "</td><td>" & Perm & "</td>", w.Html)
        ' A page size of 1 splits the two rows over two pages.
        Assert.Contains("Displaying 1 to 1 of 2 records", w.Post("txtPageSize", "1", "btnPageSize", "Set"))
        ' The row order is not fixed here, so the code missing from page 1 is the one expected on
        ' page 2.
        Dim second = If(w.Html.Contains(">" & a & "<"), b, a)
        Assert.Contains(">" & second & "<", w.Post("btnNext", "Next"))
        Assert.Contains("Displaying 2 to 2 of 2 records", w.Html)
        ' Both employees are active, so the InActive status leaves no rows.
        Assert.Contains("of 0 records", List(w, "txtName", name, "drpStatus", "InActive"))
        Assert.Contains("of 1 records", List(w, "txtName", name, "drpDesignation", Manager))
        Assert.Contains(">" & b & "<", w.Html)
        ' List posts the company first because of the department filter, and only A is in Dept.
        Assert.Contains("of 1 records", List(w, "txtName", name, "drpDepartment", Dept))
        ' The company is set back to "0" by postback. The count of 2 after Go shows that the
        ' department filter no longer narrows the list.
        w.Post("drpCompny", "0", "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpCompny")
        Assert.Contains("of 2 records", w.Post("btnGo", "Go"))
        ' The Delete link in A's row opens a confirmation page, and the row is only removed after
        ' btnOK.
        w.Follow(">" & a & "<", "Delete")
        Assert.Contains("Are you sure you want to delete?", w.Html)
        w.Post("btnOK", "Delete")
        Assert.Contains("Employee deleted successfully.", w.Html)
        Assert.Contains("of 1 records", List(w, "txtName", name))
        Assert.DoesNotContain(">" & a & "<", w.Html)
    End Sub

    <Fact>
    Public Sub AddAndEditRefuseMissingFieldsAndDuplicateIds()
        Dim w = Web.Admin(), code = Web.Unique("E"), other = Web.Unique("E")
        ' code is taken by the first employee. The second employee, other, is the one edited on
        ' its edit page below.
        AddEmployee(w, code, "Dup One")
        Dim id = AddEmployee(w, other, "Dup Two")
        w.Get("/AddEdit/employee/Addemployee.aspx")
        ' Each following post adds one more field, and the expected message moves to the next
        ' missing field: id, company, department, designation. The checks therefore rely on the
        ' form keeping what was posted before.
        Assert.Contains("Employee id can not be blank.", w.Post("txtEmployeeName", "No Id", "btnOK", "Save"))
        Assert.Contains("Please select a company.", w.Post("txtEmployeeId", Web.Unique("E"), "btnOK", "Save"))
        ' The company postback fills the department list, so it is sent without Save.
        w.Post("drpCompny", Opt(w, "drpCompny", Co), "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpCompny")
        Assert.Contains("Please select a department.", w.Post("btnOK", "Save"))
        Assert.Contains("Please select a Designation.", w.Post("drpDepartment", Opt(w, "drpDepartment", Dept), "btnOK", "Save"))
        ' With every required field filled, code is refused because the first employee already
        ' holds it.
        w.Post("txtEmployeeId", code, "drpDesignation", Opt(w, "drpDesignation", Clerk), "drpEmployment", Opt(w, "drpEmployment", Perm), "btnOK", "Save")
        Assert.Contains("Duplicate Employee Id.", w.Html)
        w.Get("/AddEdit/employee/EditEmployee.aspx?EmployeeId=" & id)
        ' The edit page refuses an id held by another employee, with a message worded differently
        ' from the add page.
        Assert.Contains("Duplicate EmployeeId.", w.Post("txtEmployeeId", code, "btnOK", "Save"))
        ' Clearing the id on the edit page gives yet another wording.
        Assert.Contains("Employee ID Cannot be Blank", w.Post("txtEmployeeId", "", "btnOK", "Save"))
    End Sub

    <Fact>
    Public Sub OfficialAndPersonalDetailsAreSavedAndAudited()
        Dim w = Web.Admin(), code = Web.Unique("E"), id = AddEmployee(w, code, "Bob Edit")
        ' After AddEmployee the current page is the filtered list, so Edit is followed from the
        ' new employee's row.
        w.Follow(">" & code & "<", "Edit")
        Dim png As New MemoryStream
        ' A 300 by 200 bitmap made in memory is saved as PNG, giving a real image without any file
        ' on disk.
        Call New Drawing.Bitmap(300, 200).Save(png, Drawing.Imaging.ImageFormat.Png)
        ' The image is loaded with btnLoad before the form is saved.
        w.Upload("fileUploadImg", "face.png", png.ToArray(), "btnLoad", "Load")
        ' The employee code is reused as the self-service login.
        w.Post("txtEmployeeName", "Bob Edited", "drpDesignation", Opt(w, "drpDesignation", Manager), "txtCardNo", "777", "txtESSLoginId", code, "btnOK", "Save")
        Assert.Contains("Employee details Saved successfully.", w.Html)
        ' The relative address only resolves to the edit page while the current page is under
        ' /AddEdit/employee/.
        w.Get("EditEmployee.aspx?EmployeeId=" & id)
        Assert.Contains("value=""Bob Edited""", w.Html)
        Assert.Contains("value=""777""", w.Html)
        Assert.Contains("value=""2024-02-03""", w.Html)
        ' The stored picture is rendered inline as a jpg data URI, even though a PNG was uploaded.
        Assert.Contains("src=""data:image/jpg;base64,", w.Html)
        ' The designation box must now show Manager as its selected option.
        Assert.Matches("selected=""selected"" value=""\d+"">" & Manager, w.Html)
        ' Fay's fingerprint, from a USB file, stays when another admin opens Bob's page before she is saved.
        Dim fay = Web.Unique("F")
        w.Get("/ImportUsersfromUSB.aspx")
        w.Post("drpCompny", "=" & Co, "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpCompny")
        ' The USB file holds one user as key=value lines with one fingerprint, and its user id is
        ' Fay's unique code.
        w.Upload("fileUpload", "users.txt", Text.Encoding.ASCII.GetBytes($"UserId={fay}{vbLf}UserName=Fay{vbLf}FpCount=1{vbLf}Fp=AQID{vbLf}"), "btnLoad", "Load")
        w.Post("drpDepartment", "=" & Dept, "chkFpSelect", "on", "btnDownload", "Import")
        ' Fay's internal Id is read from the list filtered by her code, the same way AddEmployee
        ' finds it.
        Dim fayId = Regex.Match(List(w, "txtId", fay), "EditEmployee.aspx\?EmployeeId=(\d+)").Groups(1).Value
        w.Get("/AddEdit/employee/EditEmployee.aspx?EmployeeId=" & fayId)
        ' This second admin session only opens Bob's page. The save that follows is made by w, on
        ' Fay's page.
        Web.Admin().Get("/AddEdit/employee/EditEmployee.aspx?EmployeeId=" & id)
        w.Post("Sex", "rdBtnFemale", "btnOK", "Save")
        w.Get("EditEmployee.aspx?EmployeeId=" & fayId)
        ' A count of 1 after the save shows the imported fingerprint was kept.
        Assert.Contains("lblFpCount"">1<", w.Html)
        w.Get("EditEmployeePersonal.aspx?EmployeeId=" & id)
        ' A child count that is not a number is refused before anything is saved.
        Assert.Contains("Male children count must be a number.", w.Post("txtMaleChildCount", "two", "btnOK", "Save"))
        w.Post("txtMaleChildCount", "2", "txtContactNo", "555-1", "txtDOB", "1990-05-06", "txtHobbies", "Chess", "btnOK", "Save")
        Assert.Contains("Employee Personal details Saved successfully.", w.Html)
        w.Get("EditEmployeePersonal.aspx?EmployeeId=" & id)
        Assert.Contains("value=""555-1""", w.Html)
        Assert.Contains("value=""1990-05-06""", w.Html)
        Assert.Contains("value=""Chess""", w.Html)
        w.Get("EmployeeAuditLog.aspx?EmployeeId=" & id)
        ' The log lists the newest entry first. Without RegexOptions.Singleline, .* does not cross
        ' line breaks, so all three entries must sit on one line of the page.
        Assert.Matches("Admin</td><td>Personal details edited.*Admin</td><td>Official details edited.*Admin</td><td>Employee added", w.Html)
    End Sub

    <Fact>
    Public Sub DocumentIsUploadedListedDownloadedEditedAndDeleted()
        Dim w = Web.Admin(), id = AddEmployee(w, Web.Unique("E"), "Cat Docs")
        w.Get("/AddEdit/employee/EmployeeDocuments.aspx?EmployeeId=" & id)
        w.Post("btnAdd", "Add")
        ' A document without a file is refused even when a name is given.
        Assert.Contains("Please select a File.", w.Post("txtDocumentName", "Contract", "btnOK", "Add"))
        ' The file, document name and date are posted together with Add in one upload.
        w.Upload("docFileUpload", "contract.txt", Encoding.ASCII.GetBytes("signed"), "txtDocumentName", "Contract", "txtDocumentDate", "2025-01-02", "btnOK", "Add")
        Assert.Contains("Document details added successfully.", w.Html)
        w.Post("btnBack", "Back")
        ' Back returns to the tab list, whose row shows the name, the date and the uploaded file
        ' name.
        Assert.Contains("<td>Contract</td><td>2025-01-02</td><td>contract.txt</td>", w.Html)
        w.Follow(">Contract<", "Edit")
        Assert.Contains("value=""2025-01-02""", w.Html)
        ' Download returns the stored bytes as the whole response, so the body equals the uploaded
        ' text.
        Assert.Equal("signed", w.Post("btnDownload", "Download"))
        ' The edit page is reopened through the tab list, because the last response is the file
        ' and not the page.
        FollowTab(w, "EmployeeDocuments", id, "Contract", "Edit")
        ' After the rename, later steps find the row by its new name.
        Assert.Contains("Document details saved successfully.", w.Post("txtDocumentName", "Contract 2", "btnOK", "Save"))
        FollowTab(w, "EmployeeDocuments", id, "Contract 2", "Delete")
        Assert.Contains("Document Deleted successfully.", w.Post("btnOK", "Delete"))
        Assert.DoesNotContain("contract.txt", w.Get("EmployeeDocuments.aspx?EmployeeId=" & id))
        w.Get("EmployeeAuditLog.aspx?EmployeeId=" & id)
        ' Newest first: the delete, the rename and the add each name the document. Both the add
        ' and the edit are logged as "saved".
        Assert.Matches("Document Contract 2 deleted.*Document Contract 2 saved.*Document Contract saved", w.Html)
    End Sub

    <Fact>
    Public Sub PayslipIsUploadedAsPdfOnlyListedDownloadedAndDeleted()
        Dim w = Web.Admin(), id = AddEmployee(w, Web.Unique("E"), "Dan Pay")
        w.Get("/AddEdit/employee/EmployeePayslipUpload.aspx?EmployeeId=" & id)
        ' month holds the month and year fields shared by the uploads and downloads below. Concat
        ' builds a new array each time, so month itself is never changed.
        Dim month = {"drpPayslipMonth", "3", "drpPayslipYear", "2025"}
        ' The content starts like a PDF but the name ends in .doc, and the upload is refused, so
        ' the outcome depends on the file's name.
        w.Upload("fileUpload", "march.doc", Encoding.ASCII.GetBytes("%PDF-1"), month.Concat({"txtPayslipName", "March", "btnOK", "Upload"}).ToArray())
        Assert.Contains("Select only .pdf files", w.Html)
        w.Upload("fileUpload", "march.pdf", Encoding.ASCII.GetBytes("%PDF-1"), month.Concat({"txtPayslipName", "March", "btnOK", "Upload"}).ToArray())
        Assert.Contains("Payslip uploaded.", w.Html)
        ' Download with the same month and year returns the stored bytes as the response.
        Assert.Equal("%PDF-1", w.Post(month.Concat({"btnDownload", "Download"}).ToArray()))
        w.Get("EmployeePayslipUpload.aspx?EmployeeId=" & id)
        ' No payslip exists for month 4 of 2025.
        Assert.Contains("Payslip not found.", w.Post("drpPayslipMonth", "4", "drpPayslipYear", "2025", "btnDownload", "Download"))
        w.Get("EmployeePayslipDocuments.aspx?EmployeeId=" & id)
        ' The documents tab lists one year at a time, chosen by a postback.
        w.Post("drpPayslipYear", "2025", "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpPayslipYear")
        ' The listed date is the first day of the chosen month.
        Assert.Contains("<td>March</td><td>2025-03-01</td><td>march.pdf</td>", w.Html)
        w.Post("btnAdd", "Add")
        ' A second payslip for March 2025 is refused through the documents page as well.
        w.Upload("docFileUpload", "again.pdf", Encoding.ASCII.GetBytes("%PDF-2"), month.Concat({"txtDocumentName", "Again", "btnOK", "Add"}).ToArray())
        Assert.Contains("Payslip already exists for selected month and year.", w.Html)
        FollowTab(w, "EmployeePayslipDocuments", id, "March", "Edit")
        ' The edit page shows month 3 as selected.
        Assert.Matches("selected=""selected"" value=""3"">March", w.Html)
        Assert.Equal("%PDF-1", w.Post("btnDownload", "Download"))
        FollowTab(w, "EmployeePayslipDocuments", id, "March", "Delete")
        Assert.Contains("Document Deleted successfully.", w.Post("btnOK", "Delete"))
        w.Get("EmployeePayslipUpload.aspx?EmployeeId=" & id)
        ' After the delete, the upload page reports the same month as missing.
        Assert.Contains("Payslip not found.", w.Post(month.Concat({"btnDownload", "Download"}).ToArray()))
    End Sub

    <Fact>
    Public Sub EmployeeIsMadeHeadOfADepartmentAndRemoved()
        Dim w = Web.Admin(), code = Web.Unique("E")
        AddEmployee(w, code, "Eve Head")
        w.Get("/Departments.aspx")
        ' Departments are listed per company, so the company is chosen by postback first.
        w.Post("drpCompny", Opt(w, "drpCompny", Co), "__EVENTTARGET", "ctl00$ContentPlaceHolder1$drpCompny")
        ' The heads link of Dept is taken from the href ending in Name= and the department.
        ' HtmlDecode turns entities such as &amp; in the href back into characters before the
        ' address is fetched.
        w.Get(WebUtility.HtmlDecode(Regex.Match(w.Html, "href='([^']*AddEditDepartmentHeads[^']*Name=" & Dept & ")'").Groups(1).Value))
        w.Post("btnOK", "Add Heads")
        ' Searching by the employee's code narrows the grid to her row.
        w.Post("txtId", code, "btnGo", "Go")
        ' Make Heads with no row ticked is refused.
        Assert.Contains("Please select atleast one employee", w.Post("btnOK", "Make Heads"))
        ' Dg_Employees=0 ticks the first grid row, which is the searched employee.
        Assert.Contains("Department heads added.", w.Post("Dg_Employees", "0", "btnOK", "Make Heads"))
        w.Post("btnBack", "Back")
        Assert.Contains("<td>" & code & "</td><td>Eve Head</td>", w.Html)
        ' A postback on grid1 with the argument d0 removes the first head row.
        w.Post("__EVENTTARGET", "ctl00$ContentPlaceHolder1$grid1", "__EVENTARGUMENT", "d0")
        Assert.DoesNotContain(code, w.Html)
        ' The header stays on the page while the row is gone.
        Assert.Contains("<th>Employee Id</th><th>Name</th>", w.Html)
    End Sub

End Class
