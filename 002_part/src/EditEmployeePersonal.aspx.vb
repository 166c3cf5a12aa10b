Imports System.Net.Mail
Imports System.Web
Imports System.Web.Mail
Imports FenreNorWebSDK

Partial Class AddEdit_employee_EditEmployeePersonal
    Inherits System.Web.UI.Page

    Protected Sub btnBack_Click(sender As Object, e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("~/EmployeeList.aspx")
    End Sub

    ''' <summary>
    ''' Fills the form only on the first request; reloading on a postback would overwrite the user's
    ''' edits before btnOK_Click reads them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            LoadEmployeeDetails()
        End If
    End Sub

    Private Sub LoadEmployeeDetails()
        ' A missing EmployeeId converts to 0, while non-numeric text makes the implicit conversion
        ' to Integer throw.
        Dim EmployeeId As Integer = Request.QueryString("EmployeeId")
        Dim objBusiness As New FenreNorLibrary.EmployeeManagement
        Dim dsEmployee As New DataSet
        Dim intResults As Integer = 0

        ' GetEmployee fills dsEmployee, and every line below reads the first row of the first
        ' table, so a lookup that returns no rows makes this indexing throw.
        objBusiness.GetEmployee(EmployeeId, dsEmployee, intResults)

        ' General
        txtContactNo.Text = dsEmployee.Tables(0).Rows(0).Item("ContactNumber").ToString
        txtAlternateContactNo.Text = dsEmployee.Tables(0).Rows(0).Item("AlternateContactNumber").ToString
        txtPersonalEmail.Text = dsEmployee.Tables(0).Rows(0).Item("PersonalEMail").ToString
        txtSpouseName.Text = dsEmployee.Tables(0).Rows(0).Item("SpouseName").ToString
        txtFatherName.Text = dsEmployee.Tables(0).Rows(0).Item("FatherName").ToString
        txtMotherName.Text = dsEmployee.Tables(0).Rows(0).Item("MotherName").ToString
        Try
            calDOB.SelectedDate = CDate(dsEmployee.Tables(0).Rows(0).Item("DOB"))
            ' 1 January 1900 is the date saveEmployeeDetails stores when no valid date was
            ' entered, so here it is shown as an empty field.
            If calDOB.SelectedDate = "01/Jan/1900" Then
                txtDOB.Text = ""
                calDOB.SelectedDate = Nothing
            Else
                calDOB.DateFirstMonth = calDOB.SelectedDate
            End If
        Catch ex As Exception
            ' Any failure to read or convert DOB, such as a null value, leaves the date blank
            ' instead of stopping the page load.
            txtDOB.Text = ""
            calDOB.SelectedDate = Nothing
        End Try
        txtMaleChildCount.Text = dsEmployee.Tables(0).Rows(0).Item("NumberOfMaleChildren").ToString
        txtFemaleChildCount.Text = dsEmployee.Tables(0).Rows(0).Item("NumberOfFemaleChildren").ToString
        txtPresentAddress.Text = dsEmployee.Tables(0).Rows(0).Item("PresentAddress").ToString
        txtPermanentAddress.Text = dsEmployee.Tables(0).Rows(0).Item("PermanentAddress").ToString
        txtEmergencyContact.Text = dsEmployee.Tables(0).Rows(0).Item("EmergencyContact").ToString
        txtModeOfTransport.Text = dsEmployee.Tables(0).Rows(0).Item("ModeOfTransport").ToString
        txtHealthInsurance.Text = dsEmployee.Tables(0).Rows(0).Item("HealthInsurance").ToString
        txtPassportDetails.Text = dsEmployee.Tables(0).Rows(0).Item("PassportDetails").ToString
        txtFoodPreference.Text = dsEmployee.Tables(0).Rows(0).Item("FoodPreference").ToString
        txtNationalId.Text = dsEmployee.Tables(0).Rows(0).Item("NationalID").ToString
        txtIncomeTax.Text = dsEmployee.Tables(0).Rows(0).Item("IncomeTax").ToString
        txtBankDetails.Text = dsEmployee.Tables(0).Rows(0).Item("BankAccount").ToString
        txtDrivingLicense.Text = dsEmployee.Tables(0).Rows(0).Item("DrivingLicense").ToString
        txtHobbies.Text = dsEmployee.Tables(0).Rows(0).Item("Hobbies").ToString
    End Sub

    Private Sub saveEmployeeDetails()
        Dim intResults As Integer = 0
        Dim EmployeeId As Integer = Request.QueryString("EmployeeId")
        Dim objEmployee As New FenreNorLibrary.Employee
        Dim objEmployeeManagement As New FenreNorLibrary.EmployeeManagement
        ' Default date that is kept when txtDOB is empty or unparsable, so such input is saved as
        ' 1900-01-01 and LoadEmployeeDetails later turns it back into a blank field.
        Dim DOB As Date = "1900-01-01"

        ' The Id taken from the query string decides which record EditEmployeePersonalDetails
        ' updates.
        objEmployee.Id = EmployeeId

        ' Each text field has apostrophes removed and every "#" replaced by "@123456", so "A#1'B"
        ' is stored as "A@1234561B". LoadEmployeeDetails shows the stored text without reversing
        ' this.
        objEmployee.ContactNumber = txtContactNo.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.AlternateContactNumber = txtAlternateContactNo.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.PersonalEMail = txtPersonalEmail.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.SpouseName = txtSpouseName.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.FatherName = txtFatherName.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.MotherName = txtMotherName.Text.Replace("'", "").Replace("#", "@123456")
        Try
            DOB = CDate(txtDOB.Text)
        Catch ex As Exception
            DOB = "1900-01-01"
            calDOB.SelectedDate = Nothing
        End Try
        ' The date is sent as a yyyy-MM-dd string, so 5 March 1990 becomes "1990-03-05".
        objEmployee.DOB = DOB.ToString("yyyy-MM-dd")
        ' TryParse writes straight into the property. Empty or non-numeric text, such as "two",
        ' ends the save here with a message, and the edit call below is never reached.
        If Not Integer.TryParse(txtMaleChildCount.Text, objEmployee.NumberOfMaleChildren) Then
            ltlMessage.Text = "Male children count must be a number."
            Exit Sub
        End If
        If Not Integer.TryParse(txtFemaleChildCount.Text, objEmployee.NumberOfFemaleChildren) Then
            ltlMessage.Text = "Female children count must be a number."
            Exit Sub
        End If


        objEmployee.PermanentAddress = txtPermanentAddress.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.PresentAddress = txtPresentAddress.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.EmergencyContact = txtEmergencyContact.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.ModeOfTransport = txtModeOfTransport.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.HealthInsurance = txtHealthInsurance.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.PassportDetails = txtPassportDetails.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.FoodPreference = txtFoodPreference.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.NationalID = txtNationalId.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.IncomeTax = txtIncomeTax.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.BankAccount = txtBankDetails.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.DrivingLicense = txtDrivingLicense.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.Hobbies = txtHobbies.Text.Replace("'", "").Replace("#", "@123456")

        ' The logged-in user's id from Session goes along with the employee. The success message
        ' below is set without reading intResults.
        objEmployeeManagement.EditEmployeePersonalDetails(objEmployee, intResults, Session("SystemUserId"))
        ltlMessage.Text = "Employee Personal details Saved successfully."
        ' Disabling OK after a save stops the same form from being submitted again, and the user
        ' then leaves through btnBack.
        btnOK.Enabled = False
    End Sub

    ''' <summary>
    ''' This handler is the only path on the page that saves the personal details.
    ''' </summary>
    Protected Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        saveEmployeeDetails()
    End Sub

End Class
