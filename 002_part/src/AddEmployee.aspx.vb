Imports FenreNorLibrary
Imports System.Data

Partial Public Class AddEdit_AddEmployee1
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Reset to 0 before AddEmployee is called, then passed along with the employee.
    ''' </summary>
    Public Id As Integer
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("../EmployeeList.aspx")
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim objMasters As FenreNorLibrary.Masters = New FenreNorLibrary.Masters
            Dim objDataSet, objGetDesignations, objGetEmployments As New DataSet
            objMasters.GetCompanies(objDataSet, Session("SystemUserId"))
            ' A "- Select -" row with value 0 is put at the top of the list. btnOK_Click treats 0
            ' as nothing chosen. The table must have CompanyId and CompanyName columns for this to
            ' work.
            Dim objDataRow As DataRow = objDataSet.Tables(0).NewRow
            objDataRow("CompanyId") = 0
            objDataRow("CompanyName") = "- Select -"
            objDataSet.Tables(0).Rows.InsertAt(objDataRow, 0)
            drpCompny.DataSource = objDataSet
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataBind()

            ' Designations and employment types get the same value-0 placeholder. Unlike company
            ' and department, btnOK_Click does not require them to be chosen.
            objMasters.GetDesignations(objGetDesignations)
            objDataRow = objGetDesignations.Tables(0).NewRow
            objDataRow("DesignationId") = 0
            objDataRow("Designation") = "- Select -"
            objGetDesignations.Tables(0).Rows.InsertAt(objDataRow, 0)
            drpDesignation.DataSource = objGetDesignations
            drpDesignation.DataTextField = "Designation"
            drpDesignation.DataValueField = "DesignationId"
            drpDesignation.DataBind()

            objMasters.GetEmploymentTypes(objGetEmployments)
            objDataRow = objGetEmployments.Tables(0).NewRow
            objDataRow("EmploymentTypeId") = 0
            objDataRow("EmploymentType") = "- Select -"
            objGetEmployments.Tables(0).Rows.InsertAt(objDataRow, 0)
            drpEmployment.DataSource = objGetEmployments
            drpEmployment.DataTextField = "EmploymentType"
            drpEmployment.DataValueField = "EmploymentTypeId"
            drpEmployment.DataBind()

            ' Both calendars start on 1900-01-01, the same default btnOK_Click uses when no date
            ' is available.
            calDOC.SelectedDate = "1900-01-01"
            calDOJ.SelectedDate = "1900-01-01"

        End If
    End Sub
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The check runs on the cleaned text. An id made only of apostrophes, for example "''",
        ' becomes empty and is rejected as blank.
        If String.IsNullOrEmpty(txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456")) Then
            ltlMessage.Text = "Employee id can not be blank."
            Exit Sub
        End If

        ' The placeholder's value "0" fails this test, so a real company must be chosen.
        If drpCompny.SelectedValue = 0 Then
            ltlMessage.Text = "Please select a company."
            Exit Sub
        End If

        ' The department list is filled only by drpCompny_SelectedIndexChanged, after a company is
        ' picked.
        If drpDepartment.SelectedValue = 0 Then
            ltlMessage.Text = "Please select a department."
            Exit Sub
        End If

        Dim objRealTime As FenreNorLibrary.EmployeeManagement = New FenreNorLibrary.EmployeeManagement()
        Dim objEmployee As FenreNorLibrary.Employee = New FenreNorLibrary.Employee()
        ' Birth date and retirement date are never taken from the form. They always keep
        ' 1900-01-01 and 3000-01-01.
        Dim DOJ, DOC, DOB, DOR As Date
        Dim error1 As Integer
        Id = 0
        objEmployee.EmployeeId = txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.EmployeeName = txtEmployeeName.Text.Replace("'", "").Replace("#", "@123456")
        DOJ = "1900-01-01"
        DOC = "1900-01-01"
        DOR = "3000-01-01"
        DOB = "1900-01-01"
        ' Any state other than the male button checked records "F".
        If rdBtnMale.Checked = True Then
            objEmployee.EmployeeSex = "M"
        Else
            objEmployee.EmployeeSex = "F"
        End If
        ' If reading a calendar fails, the error is ignored and the 1900-01-01 default stays.
        Try
            DOJ = calDOJ.SelectedDate
        Catch ex As Exception
        End Try
        Try
            DOC = calDOC.SelectedDate
        Catch ex As Exception
        End Try
        ' All four dates are sent as yyyy-MM-dd text; for example, 5 March 2020 becomes
        ' "2020-03-05".
        objEmployee.DOJ = DOJ.ToString("yyyy-MM-dd")
        objEmployee.DOC = DOC.ToString("yyyy-MM-dd")
        objEmployee.DOR = DOR.ToString("yyyy-MM-dd")
        objEmployee.DOB = DOB.ToString("yyyy-MM-dd")
        objEmployee.EmployeeStatus = "Active"
        objEmployee.RecordStatus = 1
        ' When the text cannot be parsed, TryParse stores 0, the same value as the placeholder
        ' rows.
        Integer.TryParse(drpDepartment.SelectedValue, objEmployee.DepartmentId)
        Integer.TryParse(drpDesignation.SelectedValue, objEmployee.DesignationId)
        Integer.TryParse(drpEmployment.SelectedValue, objEmployee.EmploymentTypeId)
        objEmployee.AuthenticationMode = "Card/Finger"
        ' The record is added for the user in Session("SystemUserId"). An error1 of 1 is reported
        ' as a duplicate employee id, and the button stays enabled so the user can retry.
        objRealTime.AddEmployee(objEmployee, Id, error1, Session("SystemUserId"))
        If error1 = 1 Then
            ltlMessage.Text = "Duplicate Employee Id."
            Exit Sub
        End If
        ltlMessage.Text = "Employee details saved successfully."
        ' Disabling the button after success prevents the same employee from being submitted
        ' twice.
        btnOK.Enabled = False
    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Choosing the placeholder company returns before any departments are loaded.
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
            Exit Sub
        End If
        Dim objMasters As FenreNorLibrary.Masters = New FenreNorLibrary.Masters
        Dim objDataSet As New DataSet
        ' Departments are requested for the selected company with an empty second argument, and
        ' objDataSet receives them.
        objMasters.GetDepartments(drpCompny.SelectedValue, "", objDataSet)
        ' The same value-0 "- Select -" row heads the department list, which makes the department
        ' check in btnOK_Click fail until a real department is picked.
        Dim objDataRow As DataRow = objDataSet.Tables(0).NewRow
        objDataRow("DepartmentId") = 0
        objDataRow("DepartmentName") = "- Select -"
        objDataSet.Tables(0).Rows.InsertAt(objDataRow, 0)
        drpDepartment.DataSource = objDataSet
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()
    End Sub
End Class
