Imports System.Drawing
Imports System.IO
Imports FenreNorLibrary
Imports FenreNorLibrary.EmployeeManagement

Partial Class AddEdit_EditEmployee
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shared, but backed by Session, so each user has a separate value; it becomes True only when
    ''' a stored fingerprint is cleared. CBool of a missing session key gives False.
    ''' </summary>
    Public Shared Property isFPChanged As Boolean
        Get
            Return CBool(HttpContext.Current.Session("isFPChanged"))
        End Get
        Set(ByVal value As Boolean)
            HttpContext.Current.Session("isFPChanged") = value
        End Set
    End Property
    Public Shared Property isFaceChanged As Boolean
        Get
            Return CBool(HttpContext.Current.Session("isFaceChanged"))
        End Get
        Set(ByVal value As Boolean)
            HttpContext.Current.Session("isFaceChanged") = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the fingerprint bytes read at load time so they can be sent back unchanged on save;
    ''' TryCast gives Nothing when the key is missing.
    ''' </summary>
    Public Shared Property EmployeeFp As Byte()
        Get
            Return TryCast(HttpContext.Current.Session("EmployeeFp"), Byte())
        End Get
        Set(ByVal value As Byte())
            HttpContext.Current.Session("EmployeeFp") = value
        End Set
    End Property
    Public Shared Property EmployeeFace As Byte()
        Get
            Return TryCast(HttpContext.Current.Session("EmployeeFace"), Byte())
        End Get
        Set(ByVal value As Byte())
            HttpContext.Current.Session("EmployeeFace") = value
        End Set
    End Property
    ''' <summary>
    ''' CInt of a missing session key gives 0, so an unset count reads as zero.
    ''' </summary>
    Public Shared Property EmployeeFpCount As Integer
        Get
            Return CInt(HttpContext.Current.Session("EmployeeFpCount"))
        End Get
        Set(ByVal value As Integer)
            HttpContext.Current.Session("EmployeeFpCount") = value
        End Set
    End Property
    Public Shared Property EmployeeFaceCount As Integer
        Get
            Return CInt(HttpContext.Current.Session("EmployeeFaceCount"))
        End Get
        Set(ByVal value As Integer)
            HttpContext.Current.Session("EmployeeFaceCount") = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the employee picture bytes, either loaded from the record or produced by
    ''' btnLoad_Click, and saveEmployeeDetails writes them as EmployeeImage.
    ''' </summary>
    Public Shared Property pic As Byte()
        Get
            Return TryCast(HttpContext.Current.Session("EmployeePic"), Byte())
        End Get
        Set(ByVal value As Byte())
            HttpContext.Current.Session("EmployeePic") = value
        End Set
    End Property
    ''' <summary>
    ''' A plain Shared field, not session-backed, so one value is shared by every request in the
    ''' application; it is only read as the starting value of holidayGroup1.
    ''' </summary>
    Public Shared HolidayGroupDefaultId As Integer
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Response.Redirect("~/EmployeeList.aspx")
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Session state is reset only on the first request, so values changed by the delete and
        ' upload buttons survive later postbacks until the page is opened again.
        If IsPostBack = False Then
            pic = Nothing
            isFPChanged = False
            isFaceChanged = False
            EmployeeFp = Nothing
            EmployeeFpCount = 0
            EmployeeFace = Nothing
            EmployeeFaceCount = 0
            ' Lists are filled before the details are loaded because LoadEmployeeDetails sets
            ' SelectedValue, which needs the items already bound.
            LoadDropDownList()
            LoadEmployeeDetails()
            ' Any Command value, whatever its content, puts the page in delete mode; btnOK_Click
            ' picks the action from this button text.
            If Request.QueryString("Command") Is Nothing Then
                btnOK.Text = "Save"
            Else
                btnOK.Text = "Delete"
                ltlMessage.Text = "Are you sure you want to delete? "
                txtEmployeeId.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each optional list (shift, attendance rule, holiday groups, shift roster) gets an extra
    ''' first row with id 0, so choosing it saves 0 through CInt in saveEmployeeDetails.
    ''' Designation, employment type, company and department lists get no such row.
    ''' </summary>
    Private Sub LoadDropDownList()
        Dim oMaster As New FenreNorLibrary.Masters
        Dim ds As New DataSet
        Dim drpNewItem As DataRow
        'designations
        oMaster.GetDesignations(ds)
        drpDesignation.DataSource = ds.Tables(0)
        drpDesignation.DataTextField = "Designation"
        drpDesignation.DataValueField = "DesignationId"
        drpDesignation.DataBind()
        'employmentTypes
        Dim ds1 As New DataSet
        oMaster.GetEmploymentTypes(ds1)
        drpEmpType.DataSource = ds1.Tables(0)
        drpEmpType.DataTextField = "EmploymentType"
        drpEmpType.DataValueField = "EmploymentTypeId"
        drpEmpType.DataBind()
        'shifts
        Dim ds2 As New DataSet
        oMaster.GetShifts(ds2, False)
        drpNewItem = ds2.Tables(0).NewRow()
        drpNewItem("Shift") = ""
        drpNewItem("ShiftId") = 0
        ds2.Tables(0).Rows.InsertAt(drpNewItem, 0)
        drpShift.DataSource = ds2.Tables(0)
        drpShift.DataTextField = "Shift"
        drpShift.DataValueField = "ShiftId"
        drpShift.DataBind()
        'AttendanceRules
        Dim ds3 As New DataSet
        oMaster.GetAttendanceRules(ds3)
        drpNewItem = ds3.Tables(0).NewRow()
        drpNewItem("AttendanceRule") = ""
        drpNewItem("AttendanceRuleId") = 0
        ds3.Tables(0).Rows.InsertAt(drpNewItem, 0)
        drpAttendanceRule.DataSource = ds3.Tables(0)
        drpAttendanceRule.DataTextField = "AttendanceRule"
        drpAttendanceRule.DataValueField = "AttendanceRuleId"
        drpAttendanceRule.DataBind()
        'companies
        drpCompany.DataSource() = Nothing
        Dim ds4 As New DataSet
        ' The company list is filtered by the SystemUserId held in session.
        oMaster.GetCompanies(ds4, Session("SystemUserId"))
        drpCompany.DataSource = ds4.Tables(0)
        drpCompany.DataTextField = "CompanyName"
        drpCompany.DataValueField = "CompanyId"
        drpCompany.DataBind()
        drpCompany.SelectedIndex = 0
        'departments
        Dim ds5 As New DataSet
        ' Departments are first loaded for the first company row, which needs at least one company
        ' row, since Rows(0) throws on an empty table.
        oMaster.GetDepartments(CInt(ds4.Tables(0).Rows(0)("CompanyId")), "", ds5)
        drpDepartment.DataSource = ds5.Tables(0)
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()

        Dim dsHolidayGroup As New DataSet
        oMaster.GetHolidayGroups(dsHolidayGroup, False)
        drpNewItem = dsHolidayGroup.Tables(0).NewRow
        drpNewItem("HolidayGroupId") = 0
        drpNewItem("HolidayGroupName") = "--Select--"
        ' The "--Select--" row with id 0 is inserted into the one table that feeds both holiday
        ' group lists, so both show it first.
        dsHolidayGroup.Tables(0).Rows.InsertAt(drpNewItem, 0)

        drpHolidayGroup1.DataSource = dsHolidayGroup.Tables(0).DefaultView
        drpHolidayGroup1.DataTextField = "HolidayGroupName"
        drpHolidayGroup1.DataValueField = "HolidayGroupId"
        drpHolidayGroup1.DataBind()

        drpHolidayGroup2.DataSource() = dsHolidayGroup.Tables(0).DefaultView
        drpHolidayGroup2.DataTextField = "HolidayGroupName"
        drpHolidayGroup2.DataValueField = "HolidayGroupId"
        drpHolidayGroup2.DataBind()
        'ShiftRoster
        Dim ds6 As New DataSet
        oMaster.GetShiftRosters(ds6)
        drpNewItem = ds6.Tables(0).NewRow()
        drpNewItem("ShiftRosterName") = ""
        drpNewItem("ShiftRosterId") = 0
        ds6.Tables(0).Rows.InsertAt(drpNewItem, 0)
        drpShiftRoster.DataSource = ds6.Tables(0)
        drpShiftRoster.DataTextField = "ShiftRosterName"
        drpShiftRoster.DataValueField = "ShiftRosterId"
        drpShiftRoster.DataBind()

    End Sub

    ''' <summary>
    ''' Reads the first row returned by GetEmployee for the query-string id into the controls and
    ''' session properties. The id-selection step runs last so that departments can be rebound for
    ''' the employee's company first.
    ''' </summary>
    Private Sub LoadEmployeeDetails()

        Dim empId As Integer = Request.QueryString("EmployeeId")
        Dim oEmp As New EmployeeManagement
        Dim ds As New DataSet
        Dim compId As Integer = 0
        Dim deptId As Integer = 0
        Dim desgId As Integer = 0
        Dim emptypId As Integer = 0
        Dim empStatus As String = 0
        Dim shift As Integer = 0
        ' Overwritten by the Try block below, which sets it from the record or to 0.
        Dim holidayGroup1 As Integer = HolidayGroupDefaultId
        Dim optHolidayGroup1 As Integer = 0
        Dim optHolidayGroup2 As Integer = 0
        Dim AttendanceRule As Integer = 0
        Dim shiftRoster As Integer = 0
        oEmp.GetEmployee(empId, ds, compId)
        txtEmployeeId.Text = ds.Tables(0).Rows(0).Item("EmployeeId").ToString
        txtEmployeeName.Text = ds.Tables(0).Rows(0).Item("EmployeeName").ToString
        If ds.Tables(0).Rows(0).Item("EmployeeSex").ToString = "M" Then
            rdBtnMale.Checked = True
        End If
        If ds.Tables(0).Rows(0).Item("EmployeeSex").ToString = "F" Then
            rdBtnFemale.Checked = True
        End If
        txtBloodGroup.Text = ds.Tables(0).Rows(0).Item("BloodGroup").ToString
        compId = CInt(ds.Tables(0).Rows(0).Item("CompanyId").ToString)

        deptId = CInt(ds.Tables(0).Rows(0).Item("DepartmentId").ToString)
        desgId = CInt(ds.Tables(0).Rows(0).Item("DesignationId").ToString)
        emptypId = CInt(ds.Tables(0).Rows(0).Item("EmploymentTypeId").ToString)
        empStatus = ds.Tables(0).Rows(0).Item("EmployeeStatus").ToString()
        ' A DBNull column gives an empty string from ToString, and CInt("") throws, so the Catch
        ' turns a missing optional id into 0, the value of the blank list rows.
        Try
            shift = CInt(ds.Tables(0).Rows(0).Item("ShiftId").ToString)
        Catch ex As Exception
            shift = 0
        End Try

        Try
            holidayGroup1 = CInt(ds.Tables(0).Rows(0).Item("HolidayGroupId").ToString)
        Catch ex As Exception
            holidayGroup1 = 0
        End Try

        Try
            optHolidayGroup1 = CInt(ds.Tables(0).Rows(0).Item("OptionalHolidayGroupId1").ToString)
        Catch ex As Exception
            optHolidayGroup1 = 0
        End Try

        Try
            optHolidayGroup2 = CInt(ds.Tables(0).Rows(0).Item("OptionalHolidayGroupId2").ToString)
        Catch ex As Exception
            optHolidayGroup2 = 0
        End Try

        Try
            AttendanceRule = CInt(ds.Tables(0).Rows(0).Item("AttendanceRuleId").ToString)
        Catch ex As Exception
            AttendanceRule = 0
        End Try

        Try
            shiftRoster = CInt(ds.Tables(0).Rows(0).Item("ShiftRosterId").ToString)
        Catch ex As Exception
            shiftRoster = 0
        End Try

        Try
            calDOJ.SelectedDate = CDate(ds.Tables(0).Rows(0).Item("DOJ"))
            ' 1900-01-01 is the value saveEmployeeDetails writes for an empty date, so it is shown
            ' as blank rather than as a real date.
            If calDOJ.SelectedDate = CDate("01/Jan/1900") Then
                txtDOJ.Text = ""
                calDOJ.SelectedDate = Nothing
            Else
                calDOJ.DateFirstMonth = calDOJ.SelectedDate
            End If
        Catch ex As Exception
            txtDOJ.Text = ""
            calDOJ.SelectedDate = Nothing
        End Try

        Try
            calDOC.SelectedDate = CDate(ds.Tables(0).Rows(0).Item("DOC"))
            If calDOC.SelectedDate = CDate("01/Jan/1900") Then
                txtDOC.Text = ""
                calDOC.SelectedDate = Nothing
            Else
                calDOC.DateFirstMonth = calDOC.SelectedDate
            End If
        Catch ex As Exception
            txtDOC.Text = ""
            calDOC.SelectedDate = Nothing
        End Try

        Try
            calDOR.SelectedDate = CDate(ds.Tables(0).Rows(0).Item("DOR"))
            ' Leaving date uses 3000-01-01 as its empty value when saved, but 1900-01-01 is also
            ' treated as empty here.
            If calDOR.SelectedDate = CDate("01/Jan/3000") Or calDOR.SelectedDate = CDate("01/Jan/1900") Then
                txtDOR.Text = ""
                calDOR.SelectedDate = Nothing
            Else
                calDOR.DateFirstMonth = calDOR.SelectedDate
            End If
        Catch ex As Exception
            txtDOR.Text = ""
            calDOR.SelectedDate = Nothing
        End Try

        txtOfficialEmail.Text = ds.Tables(0).Rows(0).Item("EMail").ToString
        txtFacilityCode.Text = ds.Tables(0).Rows(0).Item("FacilityCode").ToString()
        txtCardNo.Text = ds.Tables(0).Rows(0).Item("CardNumber").ToString
        txtAccessPwd.Text = ds.Tables(0).Rows(0).Item("Password").ToString
        EmployeePic.ImageUrl = "~/pics/noUser.jpg"

        ' The placeholder image stays when the column is DBNull or holds zero bytes; otherwise the
        ' bytes are embedded in the page as a base64 JPEG data URI.
        If Not IsDBNull(ds.Tables(0).Rows(0).Item("EmployeeImage")) Then
            pic = (ds.Tables(0).Rows(0).Item("EmployeeImage"))
            If pic.Length = 0 Then

            Else
                Try
                    EmployeePic.ImageUrl = "data:image/jpg;base64," & Convert.ToBase64String(pic)
                Catch ex As Exception

                End Try

            End If
        End If

        txtESSLoginId.Text = ds.Tables(0).Rows(0).Item("ESSLogin").ToString
        txtESSPassword.Text = ds.Tables(0).Rows(0).Item("ESSPassword").ToString
        ' Blank roles fall back to "Normal User".
        drpESSRole.Text = "Normal User"
        If ds.Tables(0).Rows(0).Item("ESSRole").ToString <> "" Then
            drpESSRole.Text = ds.Tables(0).Rows(0).Item("ESSRole")
        End If

        ' The bytes and count go into session so an unchanged fingerprint is written back on save.
        ' A zero-length blob is stored as Nothing with count 0, but the label still shows the
        ' column's count.
        If Not IsDBNull(ds.Tables(0).Rows(0).Item("Fingerprint")) Then
            lblFpCount.Text = CStr(CInt(ds.Tables(0).Rows(0).Item("NumberOfFingerprint")))
            EmployeeFp = ds.Tables(0).Rows(0).Item("Fingerprint")
            EmployeeFpCount = CInt(ds.Tables(0).Rows(0).Item("NumberOfFingerprint"))
            If EmployeeFp.Length = 0 Then
                EmployeeFp = Nothing
                EmployeeFpCount = 0
            End If
        Else
            lblFpCount.Text = 0
        End If

        If Not IsDBNull(ds.Tables(0).Rows(0).Item("Face")) Then
            lblFaceCount.Text = CStr(CInt(ds.Tables(0).Rows(0).Item("FaceCount")))
            EmployeeFace = ds.Tables(0).Rows(0).Item("Face")
            EmployeeFaceCount = CInt(ds.Tables(0).Rows(0).Item("FaceCount"))
            If EmployeeFace.Length = 0 Then
                EmployeeFace = Nothing
                EmployeeFaceCount = 0
            End If
        Else
            lblFaceCount.Text = 0
        End If

        ' Icon choice: fingerprints only gives yesFinger, faces only gives yesFace, neither keeps
        ' noFingerFace. For example, NumberOfFingerprint 2 with FaceCount 1 first picks yesFinger,
        ' and the check below then replaces it with yesFingerFace.
        EmployeeFinger.ImageUrl = "~/pics/noFingerFace.jpg"
        If CInt(ds.Tables(0).Rows(0).Item("NumberOfFingerprint")) > 0 Then
            EmployeeFinger.ImageUrl = "~/pics/yesFinger.jpg"
        ElseIf CInt(ds.Tables(0).Rows(0).Item("FaceCount")) > 0 Then
            EmployeeFinger.ImageUrl = "~/pics/yesFace.jpg"
        End If

        If CInt(ds.Tables(0).Rows(0).Item("NumberOfFingerprint")) > 0 And CInt(ds.Tables(0).Rows(0).Item("FaceCount")) > 0 Then
            EmployeeFinger.ImageUrl = "~/pics/yesFingerFace.jpg"
        End If
        drpEmpStatus.Text = empStatus
        ' Company is selected and departments rebound for it before the department id is applied;
        ' otherwise the employee's department might not be in the list bound for the first
        ' company. changeCompany runs even when compId is 0.
        If compId > 0 Then _
            drpCompany.SelectedValue = compId
        changeCompany(compId)
        If deptId > 0 Then _
            drpDepartment.SelectedValue = deptId
        If desgId > 0 Then _
            drpDesignation.SelectedValue = desgId
        If emptypId > 0 Then _
            drpEmpType.SelectedValue = emptypId
        If shift > 0 Then _
            drpShift.SelectedValue = shift
        If AttendanceRule > 0 Then _
            drpAttendanceRule.SelectedValue = AttendanceRule
        If shiftRoster > 0 Then _
            drpShiftRoster.SelectedValue = shiftRoster

        ' Ids of 0 are skipped, leaving the "--Select--" row selected.
        If optHolidayGroup1 > 0 Then _
            drpHolidayGroup1.SelectedValue = optHolidayGroup1

        If optHolidayGroup2 > 0 Then _
            drpHolidayGroup2.SelectedValue = optHolidayGroup2

    End Sub

    ''' <summary>
    ''' Validates the required fields, builds an Employee from the controls and session state, and
    ''' sends it to EditEmployeeBasicDetails. Each failed check shows a message and returns before
    ''' anything is written.
    ''' </summary>
    Private Sub saveEmployeeDetails()
        Dim errorNum As Integer = 0
        Dim empId As Integer = Request.QueryString("EmployeeId")
        If txtEmployeeId.Text.Trim() = "" Then
            ltlMessage.Text = "Employee ID Cannot be Blank"
            Exit Sub
        End If
        'check department selected
        If drpDepartment.SelectedValue = "" OrElse drpDepartment.SelectedValue = 0 Then
            ltlMessage.Text = "Please select a Department."
            Exit Sub
        End If
        If drpDesignation.SelectedValue = "" OrElse drpDesignation.SelectedValue = 0 Then
            ltlMessage.Text = "Please select a Designation."
            Exit Sub
        End If

        If drpEmpType.SelectedValue = "" OrElse drpEmpType.SelectedValue = 0 Then
            ltlMessage.Text = "Please select a Employment type."
            Exit Sub
        End If

        Dim oEmp As New FenreNorLibrary.Employee
        oEmp.Id = empId
        ' In each free-text value, apostrophes are removed and every "#" is replaced by the
        ' literal text "@123456" before saving.
        oEmp.EmployeeId = txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456")
        oEmp.EmployeeName = txtEmployeeName.Text.Replace("'", "").Replace("#", "@123456")
        oEmp.DesignationId = CInt(drpDesignation.SelectedValue)
        oEmp.DepartmentId = CInt(drpDepartment.SelectedValue)
        oEmp.EmploymentTypeId = CInt(drpEmpType.SelectedValue)
        oEmp.EmployeeStatus = drpEmpStatus.Text
        oEmp.ShiftId = CInt(drpShift.SelectedValue)
        oEmp.AttendanceRuleId = CInt(drpAttendanceRule.SelectedValue)
        oEmp.ShiftRosterId = CInt(drpShiftRoster.SelectedValue)
        oEmp.HolidayGroupId1 = CInt(drpHolidayGroup1.SelectedValue)
        oEmp.HolidayGroupId2 = CInt(drpHolidayGroup2.SelectedValue)
        oEmp.EMail = txtOfficialEmail.Text.Replace("'", "").Replace("#", "@123456")
        oEmp.BloodGroup = txtBloodGroup.Text.Replace("'", "").Replace("#", "@123456")
        Dim oEmpManagenent As New EmployeeManagement
        ' Single-line If/Else: when neither radio button is checked, EmployeeSex is left unset.
        If rdBtnMale.Checked Then oEmp.EmployeeSex = "M" Else If rdBtnFemale.Checked Then oEmp.EmployeeSex = "F"
        oEmp.Password = txtAccessPwd.Text.Replace("'", "").Replace("#", "@123456")
        oEmp.FacilityCode = txtFacilityCode.Text.Replace("'", "").Replace("#", "@123456")
        oEmp.CardNumber = txtCardNo.Text.Replace("'", "").Replace("#", "@123456")
        oEmp.AuthenticationMode = "Card/Finger"
        oEmp.ESSLogin = txtESSLoginId.Text.Replace("'", "").Replace("#", "@123456")
        oEmp.ESSPassword = txtESSPassword.Text.Replace("'", "").Replace("#", "@123456")
        oEmp.ESSRole = drpESSRole.Text
        Int32.TryParse(lblFpCount.Text, oEmp.NumberOfFingerprint)
        ' Default values that stand for an empty date, matching those LoadEmployeeDetails hides:
        ' 1900-01-01 for joining and the second date, 3000-01-01 for leaving.
        Dim objDOJ As DateTime = CDate("1900-01-01")
        Dim objDOC As DateTime = CDate("1900-01-01")
        Dim objDOR As DateTime = CDate("3000-01-01")

        ' Blank or unparseable text makes CDate throw, so the default is kept and the calendar
        ' cleared; for example an empty txtDOJ is stored as "1900-01-01".
        Try
            objDOJ = CDate(txtDOJ.Text)
            calDOJ.SelectedDate = objDOJ
        Catch ex As Exception
            objDOJ = CDate("1900-01-01")
            calDOJ.SelectedDate = Nothing
        End Try
        Try
            objDOC = CDate(txtDOC.Text)
            calDOC.SelectedDate = objDOC
        Catch ex As Exception
            objDOC = CDate("1900-01-01")
            calDOC.SelectedDate = Nothing
        End Try
        Try
            objDOR = CDate(txtDOR.Text)
            calDOR.SelectedDate = objDOR
        Catch ex As Exception
            objDOR = CDate("3000-01-01")
            calDOR.SelectedDate = Nothing
        End Try

        ' Dates are sent as yyyy-MM-dd strings with the invariant culture, so the stored text does
        ' not depend on the server's regional settings.
        oEmp.DOJ = objDOJ.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
        oEmp.DOC = objDOC.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
        oEmp.DOR = objDOR.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
        ' pic is either the loaded picture or the last uploaded one, and Nothing if neither
        ' exists.
        oEmp.EmployeeImage = pic

        ' A fingerprint removed with the delete button is only dropped here, by sending Nothing
        ' and count 0; otherwise the bytes loaded at page start are sent again.
        If isFPChanged = True Then
            EmployeeFp = Nothing
            EmployeeFpCount = 0
        End If
        oEmp.Fingerprint = EmployeeFp
        oEmp.NumberOfFingerprint = EmployeeFpCount
        If isFaceChanged = True Then
            EmployeeFace = Nothing
            EmployeeFaceCount = 0
        End If
        oEmp.Face = EmployeeFace
        oEmp.FaceCount = EmployeeFaceCount

        ' errorNum is filled by the call: 0 disables OK to stop a second submit, 1 reports a
        ' duplicate EmployeeId, and any other value shows no message.
        oEmpManagenent.EditEmployeeBasicDetails(oEmp, errorNum, Session("SystemUserId"), True)
        If errorNum = 0 Then
            ltlMessage.Text = "Employee details Saved successfully."
            btnOK.Enabled = False
        ElseIf errorNum = 1 Then
            ltlMessage.Text = "Duplicate EmployeeId."
        End If

    End Sub

    ''' <summary>
    ''' Deletes by the employee code shown in txtEmployeeId, which is disabled in delete mode,
    ''' rather than by the numeric query-string id. The code is cleaned the same way as on save and
    ''' passed as a one-item list.
    ''' </summary>
    Private Sub deleteEmployee()
        Dim empId As Integer = Request.QueryString("EmployeeId")
        Dim oEmp As New FenreNorLibrary.EmployeeManagement
        Dim empIds As New ArrayList
        empIds.Add(txtEmployeeId.Text.Replace("'", "").Replace("#", "@123456"))
        oEmp.DeleteEmployees(empIds)
        ltlMessage.Text = "Employee deleted successfully."
        btnOK.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebinding replaces the department list, so any earlier selection is lost and the first
    ''' department becomes selected.
    ''' </summary>
    Public Sub changeCompany(ByVal companyId As Integer)
        Dim oMasters As New FenreNorLibrary.Masters
        Dim dsDepts As New DataSet
        oMasters.GetDepartments(companyId, "", dsDepts)
        drpDepartment.DataSource = dsDepts.Tables(0)
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()
    End Sub

    Protected Sub drpCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpCompany.SelectedIndexChanged
        changeCompany(drpCompany.SelectedValue)

    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The comparison ignores case; any text other than "save", such as "Delete", runs the
        ' delete path.
        If btnOK.Text.ToLower = "save" Then
            saveEmployeeDetails()
        Else
            deleteEmployee()
        End If
    End Sub

    ''' <summary>
    ''' Only clears the label and icon and sets the flag; stored fingerprints are removed only when
    ''' Save is clicked. The flag is set only if the label was nonzero, so clicking again with 0
    ''' changes nothing.
    ''' </summary>
    Protected Sub btnDeletFingerprint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeletFingerprint.Click

        If lblFpCount.Text <> 0 Then
            isFPChanged = True
        End If

        lblFpCount.Text = 0
        EmployeeFinger.ImageUrl = "~/pics/noFingerFace.jpg"
        ' The icon falls back to the face icon when faces remain.
        If CInt(lblFaceCount.Text) > 0 Then
            EmployeeFinger.ImageUrl = "~/pics/yesFace.jpg"
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the fingerprint delete handler: sets isFaceChanged for saveEmployeeDetails and shows
    ''' the fingerprint icon if fingerprints remain.
    ''' </summary>
    Protected Sub btnDeleteFace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteFace.Click

        If lblFaceCount.Text <> 0 Then
            isFaceChanged = True
        End If
        lblFaceCount.Text = 0
        EmployeeFinger.ImageUrl = "~/pics/noFingerFace.jpg"
        If CInt(lblFpCount.Text) > 0 Then
            EmployeeFinger.ImageUrl = "~/pics/yesFinger.jpg"
        End If

    End Sub

    ''' <summary>
    ''' Decodes an uploaded file as an image, resizes it with ResizeImage to 120 by 140, re-encodes
    ''' it as JPEG into pic, and previews it. When no file is chosen, it only redraws the preview
    ''' from pic.
    ''' </summary>
    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoad.Click

        If fileUploadImg.HasFile Then

            Dim srcStream As MemoryStream = Nothing
            Dim stream As MemoryStream = Nothing
            Dim srcImg As System.Drawing.Image = Nothing
            Dim img As System.Drawing.Image = Nothing
            Try

                Dim uploaded() As Byte = fileUploadImg.FileBytes
                srcStream = New MemoryStream(uploaded, 0, uploaded.Length)
                srcStream.Write(uploaded, 0, uploaded.Length)
                srcStream.Position = 0

                ' Image.FromStream throws for data that is not a readable image; the Catch then
                ' shows the error message and leaves pic unchanged.
                srcImg = System.Drawing.Image.FromStream(srcStream)
                ' ResizeImage replaces img, so the decoded image is kept in srcImg to be disposed.
                img = srcImg
                Dim uti As New Utilities
                uti.ResizeImage(img, 120, 140)
                stream = New MemoryStream()
                img.Save(stream, Drawing.Imaging.ImageFormat.Jpeg)


                ' The upper bound is Length - 1, so the array holds exactly Length bytes; a
                ' 4000-byte JPEG gives New Byte(3999), which is 4000 elements.
                pic = New Byte(CInt(stream.Length - 1)) {}

                stream.Position = 0
                stream.Read(pic, 0, stream.Length)

                EmployeePic.ImageUrl = "data:image/jpg;base64," & Convert.ToBase64String(pic)
            Catch ex As Exception
                ltlMessage.Text = "Error occured while uploading Employee Picture"
                Exit Sub
            Finally
                If img IsNot Nothing Then img.Dispose()
                If srcImg IsNot Nothing Then srcImg.Dispose()
                If srcStream IsNot Nothing Then srcStream.Dispose()
                If stream IsNot Nothing Then stream.Dispose()
            End Try


        End If

        ' Redraws the preview from the session bytes, because a postback without a new file would
        ' otherwise leave the placeholder image. When pic is Nothing, pic.Length throws and the
        ' outer Catch leaves the image as it is.
        Try


            If pic.Length = 0 Then

            Else
                Try
                    EmployeePic.ImageUrl = "data:image/jpg;base64," & Convert.ToBase64String(pic)
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
