Imports System
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports FenreNorLibrary


''' <summary>
''' Shows either the signed-in user's own profile for editing or, for any other role, a filterable
''' and paged grid of employees. Page_Load picks the view on the first request from session values,
''' then BindEmployeeDetails or BindEmployeeList fill the controls from EssManagement queries. The
''' photo bytes live in session through pic, so btnLoad_Click can replace them and a later
''' btnupdate_Click sends them with the edited fields. List filtering is a string of "and" clauses
''' kept in view state: FilterCondition holds the base department and company clause, and
''' SearchCondition holds that base plus the user's filters, which paging reuses.
''' </summary>
Public Class ProfilePage
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Set only during the first load and not kept across postbacks, since instance fields start
    ''' empty on each request.
    ''' </summary>
    Dim strEmpId As String
    Dim strEmpName As String
    ''' <summary>
    ''' Backed by the session key "ProfilePic", so each user session keeps its own photo even though
    ''' the property is Shared; TryCast gives Nothing when the key is absent or holds something
    ''' other than a byte array.
    ''' </summary>
    Public Shared Property pic As Byte()
        Get
            Return TryCast(HttpContext.Current.Session("ProfilePic"), Byte())
        End Get
        Set(ByVal value As Byte())
            HttpContext.Current.Session("ProfilePic") = value
        End Set
    End Property

    ''' <summary>
    ''' Kept in view state so the base clause set on the first load is still there on later
    ''' postbacks of the same page.
    ''' </summary>
    Protected Property FilterCondition As String
        Get
            Return TryCast(Me.ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            Me.ViewState("FilterCondition") = value
        End Set
    End Property

    ''' <summary>
    ''' All setup runs only on the first request; postbacks rely on view state and session. pic is
    ''' cleared first so a photo left in session from an earlier visit is not sent with a later
    ''' update.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not IsPostBack Then
            pic = Nothing
            ' Without "EmpID" in session nothing is bound and every panel keeps its markup
            ' defaults.
            If Session("EmpID") IsNot Nothing Then

                strEmpId = Session("ID").ToString
                strEmpName = Session("EmpName").ToString
                If Not IsPostBack Then
                    FilterCondition = ""

                    ' Only the exact role text "Normal User" gets the own-profile view; any other
                    ' role gets the employee list and filters.
                    If Session("EmpRole").ToString = "Normal User" Then
                        lblHeader.Text = "MyProfile"
                        tblMyProfile.Visible = True
                        tblAllProfile.Visible = False
                        BindEmployeeDetails(strEmpId)
                        tblAllempfilter.Visible = False
                    Else
                        LoadEmploymentType()

                        lblHeader.Text = "Employees List"
                        tblMyProfile.Visible = False
                        tblAllProfile.Visible = True
                        tblAllempfilter.Visible = True

                        ' The department is the searched one when set, otherwise the user's own,
                        ' and the company is always the user's. Example: DepartmentId 4 and
                        ' CompanyId 2 give " and Employees.DepartmentId = 4 and
                        ' Companies.CompanyId = 2 ".
                        If Session("searchdeptId") Is Nothing Then
                            FilterCondition = " and Employees.DepartmentId = " + Session("DepartmentId").ToString() + " and Companies.CompanyId = " + Session("CompanyId").ToString() + " "
                        Else
                            FilterCondition = " and Employees.DepartmentId = " + Session("searchdeptId").ToString() + " and Companies.CompanyId = " + Session("CompanyId").ToString() + " "
                        End If

                        BindEmployeeList(FilterCondition)

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts a "- All -" row with id 0 at the top and selects it, so the value 0 means no type
    ''' filter, which btnGo_Click then skips.
    ''' </summary>
    Sub LoadEmploymentType()
        Dim objPageCommon As New EssManagement
        Dim ds As New DataSet

        objPageCommon.GetEmploymentTypes(ds)
        Dim dr As DataRow
        dr = ds.Tables(0).NewRow()
        dr.Item("EmploymentTypeId") = 0
        dr.Item("EmploymentType") = "- All -"
        ds.Tables(0).Rows.InsertAt(dr, 0)

        drpEmploymentType.DataSource = ds
        drpEmploymentType.DataTextField = "EmploymentType"
        drpEmploymentType.DataValueField = "EmploymentTypeId"
        drpEmploymentType.DataBind()
        drpEmploymentType.SelectedValue = 0

    End Sub


    ''' <summary>
    ''' Reads only the first row of the first table. Any failure, such as no rows, a null field or a
    ''' date that will not convert, goes to the Catch, which disables saving and shows an alert.
    ''' Dates are shown as MM-dd-yyyy.
    ''' </summary>
    Sub BindEmployeeDetails(ByVal EmpId As String)
        Dim objPageCommon As New FenreNorLibrary.EssManagement
        Dim ds As New DataSet

        Try
            objPageCommon.GetEmployeeDetailsById(ds, EmpId)

            hdntxtId.Value = ds.Tables(0).Rows(0).Item("Id").ToString
            lblEmpName.Text = ds.Tables(0).Rows(0).Item("EmployeeName").ToString
            txtEmpId.Text = ds.Tables(0).Rows(0).Item("EmployeeId").ToString
            txtDOB.Text = Convert.ToDateTime(ds.Tables(0).Rows(0).Item("DOB").ToString).ToString("MM-dd-yyyy")

            drpGender.SelectedValue = ds.Tables(0).Rows(0).Item("EmployeeSex").ToString
            txtBG.Text = ds.Tables(0).Rows(0).Item("BloodGroup").ToString
            txtFatherName.Text = ds.Tables(0).Rows(0).Item("FatherName").ToString
            txtMotherName.Text = ds.Tables(0).Rows(0).Item("MotherName").ToString
            txtSpouseName.Text = ds.Tables(0).Rows(0).Item("SpouseName").ToString

            ''Read Only Format Starts-Official
            txtEmploymentType.Text = ds.Tables(0).Rows(0).Item("EmploymentType").ToString
            txtDOJ.Text = Convert.ToDateTime(ds.Tables(0).Rows(0).Item("DOJ").ToString).ToString("MM-dd-yyyy")

            txtDept.Text = ds.Tables(0).Rows(0).Item("DepartmentName").ToString
            txtDesignation.Text = ds.Tables(0).Rows(0).Item("Designation").ToString
            ''Read Only Format Ends-Official
            txtContactNumber.Text = ds.Tables(0).Rows(0).Item("ContactNumber").ToString
            txtAltCNumber.Text = ds.Tables(0).Rows(0).Item("AlternateContactNumber").ToString
            txtEmrCNumber.Text = ds.Tables(0).Rows(0).Item("EmergencyContact").ToString

            txtEmail.Text = ds.Tables(0).Rows(0).Item("EMail").ToString
            txtPEmail.Text = ds.Tables(0).Rows(0).Item("PersonalEMail").ToString

            txtPermanentAddress.Text = ds.Tables(0).Rows(0).Item("PermanentAddress").ToString
            txtPersentAddress.Text = ds.Tables(0).Rows(0).Item("PresentAddress").ToString

            ' The placeholder stays unless the stored image is non-null and non-empty. pic is also
            ' set here, so an update without a new upload sends the stored image back unchanged.
            EmployeePic.ImageUrl = "~/Images/noUser.jpg"
            If Not IsDBNull(ds.Tables(0).Rows(0).Item("EmployeeImage")) Then
                pic = CType(ds.Tables(0).Rows(0).Item("EmployeeImage"), Byte())
                If pic.Length = 0 Then
                Else
                    Try
                        Dim path1 As String = "data:image/jpg;base64," & Convert.ToBase64String(pic)
                        EmployeePic.ImageUrl = path1
                    Catch ex As Exception

                    End Try
                End If
            End If

        Catch
            btnupdate.Enabled = False
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not load employee details. Please contact admin.');", True)
        End Try
    End Sub


    ''' <summary>
    ''' Column index 2 is hidden again after every bind because DataBind is called on each filter or
    ''' page change.
    ''' </summary>
    Sub BindEmployeeList(ByVal FilterCondition As String)
        Dim ds As New DataSet
        Dim objPageCommon As New FenreNorLibrary.EssManagement

        objPageCommon.GetAllEmployeesList(ds, FilterCondition)
        grv_EmpList.DataSource = ds
        grv_EmpList.DataBind()
        grv_EmpList.Columns(2).Visible = False
    End Sub

    ''' <summary>
    ''' Rebinds with the last search condition if Go has been used, else with the base filter, so
    ''' changing page keeps the current filters.
    ''' </summary>
    Protected Sub grv_EmpList_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles grv_EmpList.PageIndexChanging
        grv_EmpList.PageIndex = e.NewPageIndex
        BindEmployeeList(If(TryCast(ViewState("SearchCondition"), String), FilterCondition))
    End Sub
    Protected Sub btnupdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnupdate.Click
        Dim objEmployee As New FenreNorLibrary.EssEmployee
        Dim objPage As New FenreNorLibrary.EssManagement


        If Session("ID") Is Nothing OrElse hdntxtId.Value <> Session("ID").ToString Then
            Return
        End If
        objEmployee.EmployeeId = hdntxtId.Value
        objEmployee.DOB = txtDOB.Text
        objEmployee.Gender = drpGender.SelectedValue.ToString
        objEmployee.BloodGroup = txtBG.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.FatherName = txtFatherName.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.MotherName = txtMotherName.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.SpouseName = txtSpouseName.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.EmploymentType = txtEmploymentType.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.DOJ = txtDOJ.Text
        objEmployee.DepartmentName = txtDept.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.Designation = txtDesignation.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.ContactNo = txtContactNumber.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.AltCNumber = txtAltCNumber.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.EmergencyContact = txtEmrCNumber.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.OffEmail = txtEmail.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.PerEmail = txtPEmail.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.PermanentAddress = txtPermanentAddress.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.PresentAddress = txtPersentAddress.Text.Replace("'", "").Replace("#", "@123456")
        objEmployee.EmployeeImage = pic

        Dim StatusCode As Integer = 0
        objPage.UpdateEmployeeDetailsById(objEmployee, StatusCode)

        ' StatusCode is filled by UpdateEmployeeDetailsById: 0 shows success, 1 shows failure, and
        ' any other value shows nothing.
        If StatusCode = 0 Then
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Employee details Updated Successfully.');", True)
        ElseIf StatusCode = 1 Then

            Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Update. Please contact admin.');", True)
        End If

    End Sub

    ''' <summary>
    ''' Each search starts from the base clause in view state rather than the previous search, so
    ''' pressing Go replaces earlier filters instead of stacking them.
    ''' </summary>
    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        Dim FilterCondition As String = ""
        FilterCondition = Me.FilterCondition

        '=================================================selected Details Filter

        Dim employmentTypeId As Integer
        ' "- All -" (0) or a value that does not parse adds no type clause.
        If Integer.TryParse(drpEmploymentType.SelectedValue, employmentTypeId) AndAlso employmentTypeId <> 0 Then
            FilterCondition = FilterCondition + " and Employees.EmploymentTypeId = " + employmentTypeId.ToString() + " "
        End If
        If Not txtEmpName.Text = "" Then

            ' Name and Id match by prefix, with apostrophes doubled. Example: "D'Souza" adds " and
            ' Employees.EmployeeName LIKE  'D''Souza%' ".
            FilterCondition = FilterCondition + " and Employees.EmployeeName LIKE  '" + txtEmpName.Text.Replace("'", "''") + "%' "

        End If
        If Not txtEmployeeId.Text = "" Then
            FilterCondition = FilterCondition + " and Employees.EmployeeId LIKE  '" + txtEmployeeId.Text.Replace("'", "''") + "%' "
        End If

        '=================================================selected Details Filter-code End

        ViewState("SearchCondition") = FilterCondition
        BindEmployeeList(FilterCondition)

    End Sub

    ''' <summary>
    ''' A chosen file is decoded as an image, passed to Utilities.ResizeImage with 120 and 140,
    ''' re-encoded as JPEG into pic, and shown as a preview. It is saved only when Update is
    ''' pressed.
    ''' </summary>
    Protected Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click

        If fileUploadImg.HasFile Then

            ' Kept so that a file that fails to load does not wipe out the photo already held in
            ' session.
            Dim previousPic As Byte() = pic
            Try
                pic = fileUploadImg.FileBytes

                Using ms As MemoryStream = New MemoryStream(pic, 0, pic.Length)

                    ' Write the file to the Stream
                    ms.Write(pic, 0, pic.Length)
                    ' Create the image and Stream
                    Using img As System.Drawing.Image = System.Drawing.Image.FromStream(ms)

                        Dim objUtilities As New Utilities()
                        ' A Using variable can't be replaced, so the resized copy goes in its own variable.
                        Dim resized As System.Drawing.Image = img
                        objUtilities.ResizeImage(resized, 120, 140)

                        Using outMs As MemoryStream = New MemoryStream
                            resized.Save(outMs, ImageFormat.Jpeg)
                            ' The buffer is sized to the encoded length. Position goes back to 0
                            ' because Save leaves it at the end, where Read would copy nothing.
                            pic = New Byte(outMs.Length - 1) {}
                            outMs.Position = 0
                            outMs.Read(pic, 0, outMs.Length)
                        End Using
                        resized.Dispose()
                    End Using
                End Using

                EmployeePic.ImageUrl = "data:image/jpg;base64," + Convert.ToBase64String(pic)

            Catch ex As Exception
                ' Restores the earlier bytes and returns before the preview code, so the page
                ' keeps the previous photo.
                pic = previousPic
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('The selected file could not be loaded as an image.');", True)
                Return

            End Try
        End If

        ' Redraws the preview from pic after a successful upload or when no file was chosen. An
        ' empty array leaves the image as it is, and when pic is Nothing the Length check throws
        ' and the empty Catch swallows it.
        Try
            If pic.Length = 0 Then
            Else
                Try
                    Dim path1 As String = "data:image/jpg;base64," + Convert.ToBase64String(pic)
                    EmployeePic.ImageUrl = path1

                Catch ex As Exception
                End Try
            End If
        Catch
        End Try

    End Sub
End Class
