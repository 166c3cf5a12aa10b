''' <summary>
''' Runs a page for entering a new employee. On the first request it fills the company, designation
''' and employment-type lists from FenreNorLibrary.Masters, puts a "- Select -" row with id 0 at the
''' top of each, and sets both calendars to 1900-01-01. When the company selection changes,
''' drpCompny_SelectedIndexChanged loads that company's departments into drpDepartment in the same
''' way. btnOK_Click checks that an id was entered and that no list is still on its 0 row. It then
''' builds a FenreNorLibrary.Employee from the form, passes it to EmployeeManagement.AddEmployee
''' together with the session's SystemUserId, and shows the result in ltlMessage.
''' </summary>
Public Class AddEdit_AddEmployee
    Inherits System.Web.UI.Page

    Protected WithEvents item1 As Global.OboutInc.EasyMenu_Pro.MenuItem
    Protected WithEvents EasymenuTabStrip As Global.OboutInc.EasyMenu_Pro.EasyMenu
    Protected WithEvents txtEmployeeId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEmployeeName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents drpCompny As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpDepartment As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpDesignation As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpEmployment As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtDOJ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents calDOJ As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents txtDOC As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents calDOC As Global.OboutInc.Calendar2.Calendar
    Protected WithEvents rdBtnMale As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents rdBtnFemale As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents ltlMessage As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents btnOK As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button

    Public Id As Integer


    ''' <summary>
    ''' Leaves the form without saving by redirecting to the employee list page.
    ''' </summary>
    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Response.Redirect("~/EmployeeList.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The lists are bound only on the first request, so a postback does not rebind them and
        ' reset the user's choices.
        If Not IsPostBack Then
            Dim objMasters As New FenreNorLibrary.Masters
            Dim dsCompanies As New DataSet
            Dim drwNew As DataRow

            objMasters.GetCompanies(dsCompanies, Session("SystemUserId"))
            ' A placeholder row with id 0 is inserted at index 0 so the list opens on "- Select
            ' -". btnOK_Click treats a selected value of 0 as no choice made, and the same pattern
            ' is repeated for designations, employment types and departments.
            drwNew = dsCompanies.Tables(0).NewRow
            drwNew("CompanyId") = 0
            drwNew("CompanyName") = "- Select -"
            dsCompanies.Tables(0).Rows.InsertAt(drwNew, 0)

            drpCompny.DataSource = dsCompanies
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataBind()

            Dim dsDesignations As New DataSet

            objMasters.GetDesignations(dsDesignations)
            drwNew = dsDesignations.Tables(0).NewRow
            drwNew("DesignationId") = 0
            drwNew("Designation") = "- Select -"
            dsDesignations.Tables(0).Rows.InsertAt(drwNew, 0)

            drpDesignation.DataSource = dsDesignations
            drpDesignation.DataTextField = "Designation"
            drpDesignation.DataValueField = "DesignationId"
            drpDesignation.DataBind()


            Dim dsEmploymentTypes As New DataSet

            objMasters.GetEmploymentTypes(dsEmploymentTypes)
            drwNew = dsEmploymentTypes.Tables(0).NewRow
            drwNew("EmploymentTypeId") = 0
            drwNew("EmploymentType") = "- Select -"
            dsEmploymentTypes.Tables(0).Rows.InsertAt(drwNew, 0)

            drpEmployment.DataSource = dsEmploymentTypes
            drpEmployment.DataTextField = "EmploymentType"
            drpEmployment.DataValueField = "EmploymentTypeId"
            drpEmployment.DataBind()

            ' The string dates convert implicitly to Date. 1900-01-01 is also the value
            ' btnOK_Click falls back to when reading a calendar fails.
            calDOC.SelectedDate = "1900-01-01"
            calDOJ.SelectedDate = "1900-01-01"

        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The id is checked after the same character replacements used when it is saved, so the
        ' emptiness test matches what would be stored. For example, an id typed as a single
        ' apostrophe becomes empty and is rejected.
        If String.IsNullOrEmpty(txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456")) Then
            ltlMessage.Text = "Employee id can not be blank."
            Exit Sub
        End If
        ' Each list is checked against 0, the placeholder row, in form order. The first failed
        ' check sets its message and exits, so only one message shows at a time.
        If drpCompny.SelectedValue = 0 Then
            ltlMessage.Text = "Please select a company."
            Exit Sub
        End If
        If drpDepartment.SelectedValue = 0 Then
            ltlMessage.Text = "Please select a department."
            Exit Sub
        End If
        If drpDesignation.SelectedValue = 0 Then
            ltlMessage.Text = "Please select a Designation."
            Exit Sub
        End If
        If drpEmployment.SelectedValue = 0 Then
            ltlMessage.Text = "Please select a Employment type."
            Exit Sub
        End If
        Dim objEmployeeManagement As New FenreNorLibrary.EmployeeManagement
        Dim objEmployee As New FenreNorLibrary.Employee
        Dim DOJ, DOC, DOE As Date
        Dim Id As Integer = 0
        Dim DuplicateId As Integer
        objEmployee.EmployeeId = txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.EmployeeName = txtEmployeeName.Text.Replace("'", "").Replace("#", "@123456")

        ' These are the defaults if a calendar read below throws. The Try blocks swallow the
        ' exception and leave these values in place.
        DOJ = "1900-01-01"
        DOC = "1900-01-01"
        DOE = "3000-01-01"

        ' Any state other than Male checked is stored as F, including neither button being
        ' checked.
        If rdBtnMale.Checked Then
            objEmployee.EmployeeSex = "M"
        Else
            objEmployee.EmployeeSex = "F"
        End If

        Try
            DOJ = calDOJ.SelectedDate
        Catch ex As Exception

        End Try
        Try
            DOC = calDOC.SelectedDate
        Catch ex As Exception

        End Try

        ' Dates go to the employee object as yyyy-MM-dd strings, for example "1900-01-01" when no
        ' date was picked.
        objEmployee.DOJ = DOJ.ToString("yyyy-MM-dd")
        objEmployee.DOC = DOC.ToString("yyyy-MM-dd")


        ' Status Active, record status 1 and authentication mode Card/Finger are fixed for every
        ' new employee rather than taken from the form.
        objEmployee.EmployeeStatus = "Active"
        objEmployee.DepartmentId = drpDepartment.SelectedValue
        objEmployee.DesignationId = drpDesignation.SelectedValue
        objEmployee.EmploymentTypeId = drpEmployment.SelectedValue
        objEmployee.AuthenticationMode = "Card/Finger"
        objEmployee.RecordStatus = 1


        ' DuplicateId is read after the call. A value of 1 means the employee id already exists,
        ' and the method exits before the success message, so OK stays enabled for a corrected id.
        objEmployeeManagement.AddEmployee(objEmployee, Id, DuplicateId, Session("SystemUserId"))
        If DuplicateId = 1 Then
            ltlMessage.Text = "Duplicate Employee Id."
            Exit Sub
        End If

        ltlMessage.Text = "Employee details saved successfully."
        ' Disabling OK after a successful save stops the same record from being submitted again
        ' from this page.
        btnOK.Enabled = False

    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Choosing the placeholder company returns before any department lookup.
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
            Exit Sub
        End If
        Dim objMaster As New FenreNorLibrary.Masters
        Dim dsDepartment As New DataSet
        Dim drwNew As DataRow
        ' Departments are requested for the selected company id with an empty string as the second
        ' argument. The returned first table must have DepartmentId and DepartmentName columns for
        ' the placeholder row and the binding below.
        objMaster.GetDepartments(drpCompny.SelectedValue, "", dsDepartment)
        drwNew = dsDepartment.Tables(0).NewRow
        drwNew("DepartmentId") = 0
        drwNew("DepartmentName") = "- Select -"
        dsDepartment.Tables(0).Rows.InsertAt(drwNew, 0)

        drpDepartment.DataSource = dsDepartment
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()

    End Sub
End Class
