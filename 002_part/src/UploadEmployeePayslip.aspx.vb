' Lets a user attach a PDF payslip to an employee for a chosen month and year. The first request
' fills the company, month and year lists. Choosing a company reloads departments and then
' employees, and choosing a department reloads employees. On OK, btnOK_Click validates the inputs,
' builds the payslip date and passes the file bytes with the session user's id to
' EmployeeManagement.UploadEmployeePayslip. Every outcome is reported only as text in ltlMessage.
Imports System.IO
Imports FenreNorLibrary

Public Class UploadEmployeePayslip
    Inherits System.Web.UI.Page

    Protected WithEvents item1 As OboutInc.EasyMenu_Pro.MenuItem
    Protected WithEvents EasymenuTabStrip As OboutInc.EasyMenu_Pro.EasyMenu
    Protected WithEvents drpCompny As System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpDepartment As System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpEmployee As System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpMonth As System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpYear As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtDocumentName As System.Web.UI.WebControls.TextBox
    Protected WithEvents fileUpload As System.Web.UI.WebControls.FileUpload
    Protected WithEvents txtDescription As System.Web.UI.WebControls.TextBox
    Protected WithEvents ltlMessage As System.Web.UI.WebControls.Literal
    Protected WithEvents btnOK As System.Web.UI.WebControls.Button

    Private defaultUploadPath As String = ""
    Private dtResult As New DataTable

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The lists are filled only on the first request, so postbacks keep the user's selections.
        If Not IsPostBack Then
            LoadDropDownList()
        End If
    End Sub

    Public Sub LoadEmployees()
        ' A department value of 0 is the '- Select -' row, so the employee list is emptied rather
        ' than queried.
        If CDbl(drpDepartment.SelectedValue) = 0 Then
            drpEmployee.DataSource = Nothing
            drpEmployee.Items.Clear()
        Else
            Dim objEmployee As New EmployeeManagement
            Dim dsEmployees As New DataSet
            Dim companyId As Integer = 0
            Dim departmentId As Integer = 0
            Dim designationId As Integer = 0
            Dim employmentTypeId As Integer = 0
            Dim strEmployeeId As String = ""
            Dim strEmployeeName As String = ""
            Dim strStatus As String = "Active"

            ' A failed conversion leaves companyId at 0, and the same holds for departmentId
            ' below.
            Try
                companyId = CInt(drpCompny.SelectedValue)
            Catch ex As Exception
            End Try

            Try
                departmentId = CInt(drpDepartment.SelectedValue)
            Catch ex As Exception
            End Try

            Dim totalRecords As Integer = 0
            ' Only the company, the department and the "Active" status narrow this call, since the
            ' other filters stay at 0 or empty. The last argument names the columns requested, and
            ' of these only Id and EmployeeId feed the list.
            objEmployee.GetEmployeesList(dsEmployees, companyId, departmentId, designationId, employmentTypeId, strEmployeeId, strEmployeeName, strStatus, 10000, 1, totalRecords, CInt(Session("SystemUserId")), " Id, EmployeeId, EmployeeName,CompanyName,  DepartmentName, Designation, EmploymentType, DOJ, DOC, DOR,  DOB, Shift, AttendanceRule, CardNumber, NumberOfFingerprint, FaceCount,EmployeeStatus")

            ' A placeholder row with Id 0 is put first so the list opens on '- Select -', which
            ' btnOK_Click rejects through its value "0".
            Dim drSelect As DataRow = dsEmployees.Tables(0).NewRow()
            drSelect("Id") = 0
            drSelect("EmployeeId") = "- Select -"
            dsEmployees.Tables(0).Rows.InsertAt(drSelect, 0)

            drpEmployee.DataSource = dsEmployees
            drpEmployee.DataTextField = "EmployeeId"
            drpEmployee.DataValueField = "Id"
            drpEmployee.DataBind()
        End If
    End Sub

    Public Sub LoadDropDownList()
        Dim objMasters As New Masters
        Dim dsCompanies As New DataSet

        ' Companies are fetched for the session's SystemUserId, and the CompanyId 0 placeholder
        ' row is inserted and then selected by default below.
        objMasters.GetCompanies(dsCompanies, CInt(Session("SystemUserId")))

        Dim drSelect As DataRow = dsCompanies.Tables(0).NewRow()
        drSelect("CompanyId") = 0
        drSelect("CompanyName") = "- Select -"
        dsCompanies.Tables(0).Rows.InsertAt(drSelect, 0)

        drpCompny.DataSource = dsCompanies
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()
        drpCompny.SelectedValue = CStr(0)

        Dim objUtilities As New Utilities
        Dim dtMonths As New DataTable
        ' Month values come from the Month column and are matched against DateTime.Now.Month, so
        ' the current month is preselected.
        objUtilities.GetMonthList(dtMonths)
        drpMonth.DataSource = dtMonths
        drpMonth.DataTextField = "MonthLong"
        drpMonth.DataValueField = "Month"
        drpMonth.DataBind()
        drpMonth.SelectedValue = CStr(DateTime.Now.Month)

        Dim dtYears As New DataTable
        ' The start year passed is twenty years before the current one, with 41 as the second
        ' argument to GetYearList.
        objUtilities.GetYearList(dtYears, DateTime.Now.Year - 20, 41)
        drpYear.DataSource = dtYears
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objEmployee As New EmployeeManagement
        Dim blnValid As Boolean = False

        ltlMessage.Text = ""

        ' The checks run in a fixed order and stop at the first failure: document name, then a
        ' file, then an employee, then the PDF extension.
        If txtDocumentName.Text = "" Then
            ltlMessage.Text = "Document Name is mandatory"
        ElseIf Not fileUpload.HasFile Then
            ltlMessage.Text = "Please select a File."
        ElseIf drpEmployee.SelectedValue = "0" Then
            ltlMessage.Text = "Please select an Employee."
        Else
            ValidateFile(blnValid)
            If Not blnValid Then
                ltlMessage.Text = "Select only .pdf files"
            Else
                Dim dtPayslip As DateTime
                Try
                    ' Year, month and a literal day 1 are joined with hyphens, so the payslip date
                    ' is the first of the selected month. If CDate rejects the text, the date
                    ' becomes 1900-01-01.
                    dtPayslip = CDate(drpYear.SelectedValue & "-" & drpMonth.SelectedValue & "-1")
                Catch ex As Exception
                    dtPayslip = CDate("1900-01-01")
                End Try

                Try
                    ' In both text fields, apostrophes are removed and each '#' becomes "@123456"
                    ' before saving, while the file name goes through as uploaded. Any exception
                    ' is caught and shown only as a generic error.
                    objEmployee.UploadEmployeePayslip(txtDocumentName.Text.Replace("'", "").Replace("#", "@123456"), fileUpload.FileName, dtPayslip, fileUpload.FileBytes, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), CInt(drpEmployee.SelectedValue), CInt(Session("SystemUserId")))
                    ltlMessage.Text = "Payslip uploaded."
                Catch ex As Exception
                    ltlMessage.Text = "Error while uploading."
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The comparison ignores case, so ".PDF" passes; a name with no extension sets booRes to False.
    ''' </summary>
    Public Sub ValidateFile(ByRef booRes As Boolean)
        Dim allowedExtensions As String() = {"pdf"}
        ' GetExtension returns the extension with its leading dot, for example ".pdf" for
        ' "slip.pdf", which is why "." is prefixed in the comparison.
        Dim strExtension As String = Path.GetExtension(fileUpload.PostedFile.FileName)
        Dim blnFound As Boolean = False

        For i As Integer = 0 To allowedExtensions.Length - 1
            If String.Equals(strExtension, "." & allowedExtensions(i), StringComparison.OrdinalIgnoreCase) Then
                blnFound = True
                Exit For
            End If
        Next

        If Not blnFound Then
            booRes = False
        Else
            booRes = True
        End If
    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Departments are rebuilt first because LoadEmployees reads the department selection.
        LoadDepartment()
        LoadEmployees()
    End Sub

    Public Sub LoadDepartment()
        ' With company 0, only a '- Select -' item with value 0 remains, so LoadEmployees then
        ' sees department 0 and clears the employees.
        If CDbl(drpCompny.SelectedValue) = 0 Then
            drpDepartment.DataSource = Nothing
            drpDepartment.Items.Clear()
            drpDepartment.Items.Add(New System.Web.UI.WebControls.ListItem("- Select -", "0"))
        Else
            Dim objMasters As New Masters
            Dim dsDepartments As New DataSet

            ' An empty string is passed as the second argument, and the result receives the same
            ' DepartmentId 0 placeholder row.
            objMasters.GetDepartments(CInt(drpCompny.SelectedValue), "", dsDepartments)

            Dim drSelect As DataRow = dsDepartments.Tables(0).NewRow()
            drSelect("DepartmentId") = 0
            drSelect("DepartmentName") = "- Select -"
            dsDepartments.Tables(0).Rows.InsertAt(drSelect, 0)

            drpDepartment.DataSource = dsDepartments
            drpDepartment.DataTextField = "DepartmentName"
            drpDepartment.DataValueField = "DepartmentId"
            drpDepartment.DataBind()
        End If
    End Sub

    Protected Sub drpDepartment_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpDepartment.SelectedIndexChanged
        LoadEmployees()
    End Sub
End Class
