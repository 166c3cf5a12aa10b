' Imports employee records from an uploaded CSV file for a company and department picked on the
' page. On first load the page fills the company list, and picking a company fills the department
' list. The OK handler checks both choices and writes the upload to a temporary UTF-8 file. It
' reads that file through the Jet text driver into a DataSet, then builds an Employee from each
' row, turns department, designation and employment type names into ids, and passes the employee
' to ImportEmployee. It ends by reporting insert and update counts and skipped rows, and the
' temporary file is deleted whatever the outcome.
Imports FenreNorLibrary
Imports System.IO
Imports System.Text
Imports System.Web.UI.WebControls

Partial Class ImportEmployees
    Inherits System.Web.UI.Page
    Dim defaultUploadPath As String = ""

#Region "Page_Load"
    ''' <summary>
    ''' Binds the company list only on the first request, so a postback does not rebind it and the
    ''' user's choice stays selected. A "- Select -" row with CompanyId 0 is inserted at index 0,
    ''' and the other handlers treat 0 as "nothing chosen".
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim ObjMaster As New Masters
            Dim ds As New DataSet
            ObjMaster.GetCompanies(ds, Session("SystemUserId"))
            ' The code reads Tables(0) straight after the call, so GetCompanies must leave at
            ' least one table in ds with CompanyId and CompanyName columns, or NewRow fails here.
            Dim dr As DataRow = ds.Tables(0).NewRow
            dr("CompanyId") = 0
            dr("CompanyName") = "- Select -"
            ds.Tables(0).Rows.InsertAt(dr, 0)


            drpCompny.DataSource = ds
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataBind()

        End If


    End Sub
#End Region


#Region "drpCompny_SelectedIndexChanged"
    ''' <summary>
    ''' Fills the department list from the selected company and adds the same kind of "- Select -"
    ''' placeholder, with DepartmentId 0. The selected value is a string and is compared with 0
    ''' through Visual Basic's implicit numeric conversion.
    ''' </summary>
    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
        Else
            Dim ObjMaster As New Masters
            Dim ds As New DataSet
            ' The empty second argument is passed as it stands; the code reads only Tables(0) with
            ' DepartmentId and DepartmentName columns from the result.
            ObjMaster.GetDepartments(drpCompny.SelectedValue, "", ds)
            Dim dr As DataRow = ds.Tables(0).NewRow
            dr("DepartmentId") = 0
            dr("DepartmentName") = "- Select -"
            ds.Tables(0).Rows.InsertAt(dr, 0)

            drpDepartment.DataSource = ds
            drpDepartment.DataTextField = "DepartmentName"
            drpDepartment.DataValueField = "DepartmentId"
            drpDepartment.DataBind()
        End If
    End Sub
#End Region

#Region "btnOK_Click"
    ''' <summary>
    ''' Validates the two lists, then runs the whole import in one Try. Every exit after the
    ''' temporary file is created, including the early Exit Sub calls for bad headers, still runs
    ''' the Finally that deletes the file.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim CompanyId As Integer = 0
        Dim DepartmentId As Integer = 0

        ' TryParse fails when SelectedValue is empty, for example when the list has no items, so
        ' an empty list gives the same message as the placeholder.
        If Integer.TryParse(drpCompny.SelectedValue, CompanyId) = False OrElse CompanyId = 0 Then
            ltlMessage.Text = "Please select a company"
            '-----Goes out from function
            Exit Sub
        End If

        ' A department must be chosen even when the CSV has a DepartmentName column, because the
        ' chosen one is the fallback for new employees whose row leaves that column empty.
        If Integer.TryParse(drpDepartment.SelectedValue, DepartmentId) = False OrElse DepartmentId = 0 Then
            ltlMessage.Text = "Please select a department"
            '-----Goes out from function
            Exit Sub
        End If

        If fileUpload.HasFile Then
            ' "N" formats the Guid as 32 hex digits with no hyphens, so each upload gets its own
            ' name, such as "<32 hex digits>.csv", in the temp folder. The .csv extension lets the
            ' Jet text driver open the file as a table.
            Dim filePath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
            Try
                ' The bytes are read as UTF-8, or in the encoding named by a byte order mark, and
                ' the mark itself is dropped. The text is written back as UTF-8, which is how the
                ' CharacterSet=65001 (UTF-8) setting in the connection string reads it.
                Dim fileStr As String
                Using reader As New StreamReader(New MemoryStream(fileUpload.FileBytes), Encoding.UTF8, True)
                    fileStr = reader.ReadToEnd()
                End Using
                ' New UTF8Encoding(False) writes no byte order mark, so no mark comes before the
                ' header text that becomes the first column name.
                File.WriteAllText(filePath, fileStr, New UTF8Encoding(False))

                '' reading the file into dataset ds
                Dim objEmp As EmployeeManagement = New EmployeeManagement()
                Dim objMaster As Masters = New Masters()

                Dim dsDepartments As DataSet = New DataSet
                ' The department lookup table holds only the departments of the selected company,
                ' so a name is matched or added within that company alone.
                objMaster.GetDepartments(CompanyId, "", dsDepartments)
                Dim dsDesignations As DataSet = New DataSet
                objMaster.GetDesignations(dsDesignations)
                Dim dsEmploymentTypes As DataSet = New DataSet
                objMaster.GetEmploymentTypes(dsEmploymentTypes)
                ' The path is split in two: the directory becomes the Data Source of the
                ' connection and the file name becomes the table name in the query.
                Dim fileName As String = System.IO.Path.GetFileName(filePath)
                Dim filepath1 As String = System.IO.Path.GetDirectoryName(filePath)

                Dim bDepartmentAdded As Boolean = False
                Dim bDesignationAdded As Boolean = False
                Dim bEmploymentTypeAdded As Boolean = False

                Dim myConnString As String

                ' The Jet text driver treats the directory as the database and each file in it as
                ' a table. HDR=Yes takes the first line as column names, and FMT=Delimited splits
                ' fields on commas.
                myConnString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & filepath1 + ";Extended Properties='text;HDR=Yes;FMT=Delimited;CharacterSet=65001;'")

                If (System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE").IndexOf("64") > 0) Then
                End If

                Dim myConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(myConnString)
                myConnection.Open()
                Dim ds As New DataSet


                Dim MyCommand As New OleDb.OleDbCommand()
                ' The file name is bracketed so that the dot and extension are read as one table
                ' name, for example "Select * from [<32 hex digits>.csv]".
                MyCommand.CommandText = "Select * from [" + System.IO.Path.GetFileName(filePath).Trim() + "]"

                MyCommand.Connection = myConnection
                MyCommand.CommandType = CommandType.Text

                Dim MyDataAdapter1 As New OleDb.OleDbDataAdapter

                MyDataAdapter1.SelectCommand = MyCommand
                ' The connection is closed in Finally, even when Fill throws, so the driver lets
                ' go of the file before the outer Finally tries to delete it.
                Try
                    MyDataAdapter1.Fill(ds)
                Finally
                    myConnection.Close()
                End Try

                Dim RowCount As Integer = 0

                Dim db As New DatabaseOp
                Dim InsertCount As Integer = 0
                Dim UpdateCount As Integer = 0
                Dim ErrorString As String = ""

                ' The header must start with a column named exactly "SL". If not, the import stops
                ' before any row is processed.
                If ds.Tables(0).Columns(0).ColumnName <> "SL" Then
                    ltlMessage.Text = "First Column of CSV file should be SL"
                    Exit Sub
                End If

                ' Columns(name) returns Nothing for a missing column, so a file without an
                ' EmployeeId header is rejected here rather than having every row skipped later.
                If ds.Tables(0).Columns("EmployeeId") Is Nothing Then
                    ltlMessage.Text = "EmployeeId column is must."
                    Exit Sub
                End If

                ' RowCount is a zero-based index over data rows, so the first line after the
                ' header is row 0 in the skipped-row report.
                While RowCount < ds.Tables(0).Rows.Count

                    Dim objEmployee As Employee = New Employee

                    Try
                        ' A DBNull cell makes this conversion throw. The empty Catch then leaves
                        ' EmployeeId at the Employee's starting value, and the fingerprint and
                        ' face counts below are not set. The "<> """ check that follows treats
                        ' Nothing and "" alike, so such a row is skipped.
                        objEmployee.EmployeeId = ds.Tables(0).Rows(RowCount)("EmployeeId")
                        ''removing illegal characters
                        objEmployee.EmployeeId = objEmployee.EmployeeId.Trim().Replace("'", "").Replace("#", "@123456").Trim()

                        objEmployee.NumberOfFingerprint = 0
                        objEmployee.FaceCount = 0
                    Catch ex As Exception

                    End Try

                    If objEmployee.EmployeeId <> "" Then

                        '' for employee name
                        '----Check the value can be placed
                        Try
                            ' Each optional field has its own empty Catch. A missing column
                            ' (ArgumentException from the indexer) or a DBNull cell (failed
                            ' conversion) leaves that field unset without affecting the other
                            ' fields or the row.
                            objEmployee.EmployeeName = ds.Tables(0).Rows(RowCount)("EmployeeName")
                            objEmployee.EmployeeName = objEmployee.EmployeeName.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for DepartmentName
                        Dim DepartmentName As String = ""
                        Try
                            DepartmentName = ds.Tables(0).Rows(RowCount)("DepartmentName")
                            DepartmentName = DepartmentName.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for Designation
                        Dim Designation As String = ""
                        Try
                            Designation = ds.Tables(0).Rows(RowCount)("Designation")
                            Designation = Designation.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for Employment type
                        Dim EmploymentType As String = ""
                        Try
                            EmploymentType = ds.Tables(0).Rows(RowCount)("EmploymentType")
                            EmploymentType = EmploymentType.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for FacilityCode
                        Try
                            ' ToString turns a DBNull cell into "" instead of throwing, so
                            ' FacilityCode is always assigned whenever the column exists.
                            objEmployee.FacilityCode = ds.Tables(0).Rows(RowCount)("FacilityCode").ToString()
                            objEmployee.FacilityCode = objEmployee.FacilityCode.Trim().Replace("'", "").Replace("#", "@123456")
                        Catch ex As Exception

                        End Try

                        '' for CardNumber
                        Try
                            objEmployee.CardNumber = ds.Tables(0).Rows(RowCount)("CardNumber")
                            objEmployee.CardNumber = objEmployee.CardNumber.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for Password
                        Try
                            objEmployee.Password = ds.Tables(0).Rows(RowCount)("Password")
                            objEmployee.Password = objEmployee.Password.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try



                        '' for EmployeeStatus
                        Try

                            objEmployee.EmployeeStatus = ds.Tables(0).Rows(RowCount)("EmployeeStatus")
                            objEmployee.EmployeeStatus = objEmployee.EmployeeStatus.Trim().Replace("'", "").Replace("#", "@123456")
                        Catch ex As Exception

                        End Try


                        '' for DOJ
                        Dim DOJ As Date = "1900-01-01"
                        Try

                            ' The Date defaults are converted from the literal strings above. When
                            ' the cell is missing, empty or not convertible, the default stays:
                            ' 1900-01-01 for DOJ, DOC and DOB.
                            DOJ = ds.Tables(0).Rows(RowCount)("DOJ")


                        Catch ex As Exception

                        End Try
                        objEmployee.DOJ = DOJ
                        '' for DOC
                        Dim DOC As Date = "1900-01-01"
                        Try

                            DOC = ds.Tables(0).Rows(RowCount)("DOC")


                        Catch ex As Exception

                        End Try
                        objEmployee.DOC = DOC


                        '' for DOR
                        Dim DOR As Date = "3000-01-01"
                        Try

                            ' DOR falls back to 3000-01-01 instead of 1900-01-01, so a row with no
                            ' DOR value gets a date far in the future.
                            DOR = ds.Tables(0).Rows(RowCount)("DOR")


                        Catch ex As Exception

                        End Try
                        objEmployee.DOR = DOR

                        '' for D.O.B.
                        Dim DOB As Date = "1900-01-01"
                        Try

                            DOB = ds.Tables(0).Rows(RowCount)("DOB")


                        Catch ex As Exception

                        End Try
                        objEmployee.DOB = DOB

                        '' for BloodGroup
                        Try
                            objEmployee.BloodGroup = ds.Tables(0).Rows(RowCount)("BloodGroup")
                            objEmployee.BloodGroup = objEmployee.BloodGroup.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for SpouseName
                        Try
                            objEmployee.SpouseName = ds.Tables(0).Rows(RowCount)("SpouseName")
                            objEmployee.SpouseName = objEmployee.SpouseName.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for HealthInsurance
                        Try
                            objEmployee.HealthInsurance = ds.Tables(0).Rows(RowCount)("HealthInsurance")
                            objEmployee.HealthInsurance = objEmployee.HealthInsurance.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for DrivingLicense
                        Try
                            objEmployee.DrivingLicense = ds.Tables(0).Rows(RowCount)("DrivingLicense")
                            objEmployee.DrivingLicense = objEmployee.DrivingLicense.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try
                        '' for FatherName
                        Try
                            objEmployee.FatherName = ds.Tables(0).Rows(RowCount)("FatherName")
                            objEmployee.FatherName = objEmployee.FatherName.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try
                        '' for MotherName
                        Try
                            objEmployee.MotherName = ds.Tables(0).Rows(RowCount)("MotherName")
                            objEmployee.MotherName = objEmployee.MotherName.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try
                        '' for EmployeeSex
                        Try
                            objEmployee.EmployeeSex = ds.Tables(0).Rows(RowCount)("EmployeeSex")
                            objEmployee.EmployeeSex = objEmployee.EmployeeSex.Trim().Replace("'", "").Replace("#", "@123456")
                            ' Keeps only the first character, upper-cased, so "female" becomes
                            ' "F". An empty cell makes Substring throw, and the field keeps the ""
                            ' assigned on the line before.
                            objEmployee.EmployeeSex = objEmployee.EmployeeSex.Substring(0, 1).ToUpper()

                        Catch ex As Exception

                        End Try

                        '' for ContactNumber
                        Try
                            objEmployee.ContactNumber = ds.Tables(0).Rows(RowCount)("ContactNumber")
                            objEmployee.ContactNumber = objEmployee.ContactNumber.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for EMail
                        Try
                            objEmployee.EMail = ds.Tables(0).Rows(RowCount)("EMail")
                            objEmployee.EMail = objEmployee.EMail.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for PermanentAddress
                        Try
                            objEmployee.PermanentAddress = ds.Tables(0).Rows(RowCount)("PermanentAddress")
                            objEmployee.PermanentAddress = objEmployee.PermanentAddress.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for PresentAddress
                        Try
                            objEmployee.PresentAddress = ds.Tables(0).Rows(RowCount)("PresentAddress")
                            objEmployee.PresentAddress = objEmployee.PresentAddress.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for NationalID
                        Try
                            objEmployee.NationalID = ds.Tables(0).Rows(RowCount)("NationalID")
                            objEmployee.NationalID = objEmployee.NationalID.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for EmergencyContact
                        Try
                            objEmployee.EmergencyContact = ds.Tables(0).Rows(RowCount)("EmergencyContact")
                            objEmployee.EmergencyContact = objEmployee.EmergencyContact.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try
                        '' for BankAccount
                        Try
                            objEmployee.BankAccount = ds.Tables(0).Rows(RowCount)("BankAccount")
                            objEmployee.BankAccount = objEmployee.BankAccount.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' for IncomeTax
                        Try
                            objEmployee.IncomeTax = ds.Tables(0).Rows(RowCount)("IncomeTax")
                            objEmployee.IncomeTax = objEmployee.IncomeTax.Trim().Replace("'", "").Replace("#", "@123456")

                        Catch ex As Exception

                        End Try

                        '' checking for department exists
                        Dim iSuccess As Integer = 0
                        ' When the name is empty, a new employee gets the department selected in the
                        ' list and an existing one keeps its own.
                        If DepartmentName <> "" Then
                            ' DataTable.Select builds the filter from the cleaned name inside
                            ' single quotes. Apostrophes were removed earlier, so the name cannot
                            ' end the quoted literal early. Only the first matching row's id is
                            ' used.
                            Dim rows As DataRow() = dsDepartments.Tables(0).[Select](("DepartmentName = '" & DepartmentName & "'"))
                            If rows.Length > 0 Then
                                objEmployee.DepartmentId = rows(0)("DepartmentId")
                            Else
                                ' No other statement sets DepartmentId on this path, so the
                                ' employee gets whatever value AddEditDepartment leaves in that
                                ' argument. The name is passed twice, as given.
                                objMaster.AddEditDepartment(CompanyId, DepartmentName, 0, DepartmentName, "", objEmployee.DepartmentId, iSuccess)
                                bDepartmentAdded = True
                            End If
                        Else
                            Dim dsExisting As DataSet = Nothing
                            Dim iNotFound As Integer = 0
                            ' iNotFound is read only for the value 1. Any other value leaves
                            ' DepartmentId unset here, so the existing employee keeps its
                            ' department.
                            objEmp.GetEmployee(objEmployee.EmployeeId, dsExisting, iNotFound)
                            If iNotFound = 1 Then objEmployee.DepartmentId = DepartmentId
                        End If

                        '' checking for Designation exists
                        If Designation <> "" Then
                            ' Unlike the department, an empty Designation has no fallback, and
                            ' DesignationId is left as Employee starts it.
                            Dim rows As DataRow() = dsDesignations.Tables(0).[Select](("Designation = '" & Designation & "'"))
                            If rows.Length > 0 Then
                                objEmployee.DesignationId = rows(0)("DesignationId")
                            Else
                                ' After an add, the flag causes the designation table to be
                                ' reloaded once this row is imported.
                                objMaster.AddEditDesignation(Designation, 0, "", objEmployee.DesignationId, iSuccess)
                                bDesignationAdded = True
                            End If

                        End If

                        '' checking for EmploymentType exists
                        If EmploymentType <> "" Then
                            ' An empty EmploymentType is handled like Designation: it is neither
                            ' looked up nor added, and EmploymentTypeId stays unset.
                            Dim rows As DataRow() = dsEmploymentTypes.Tables(0).[Select](("EmploymentType = '" & EmploymentType & "'"))
                            If rows.Length > 0 Then
                                objEmployee.EmploymentTypeId = rows(0)("EmploymentTypeId")
                            Else
                                objMaster.AddEditEmploymentType(EmploymentType, "", objEmployee.EmploymentTypeId, iSuccess)
                                bEmploymentTypeAdded = True
                            End If

                        End If


                        ' iSuccess may have been passed to the add calls above, so it is reset
                        ' first. Otherwise a value left by those calls could be counted as an
                        ' insert or update.
                        iSuccess = 0
                        objEmp.ImportEmployee(objEmployee, CompanyId, iSuccess, Session("SystemUserId"), "", "", "", False)
                        ' Only results 1 (counted as inserted) and 2 (counted as updated) are
                        ' tallied. Any other value is counted nowhere and is not added to the
                        ' skipped-row report.
                        If iSuccess = 1 Then
                            InsertCount += 1
                        ElseIf iSuccess = 2 Then

                            UpdateCount += 1
                        End If


                        ' After something was added, the lookup table is read again into the same
                        ' DataSet before the next row. If rows 3 and 4 both name a new department
                        ' "Stores", row 3 adds it and row 4 is then meant to find it instead of
                        ' adding it a second time.
                        If bDepartmentAdded = True Then
                            objMaster.GetDepartments(CompanyId, "", dsDepartments)
                            bDepartmentAdded = False
                        End If

                        ' Same reload for designations, and the flag is cleared so the reload
                        ' happens only after a row that added one.
                        If bDesignationAdded = True Then
                            objMaster.GetDesignations(dsDesignations)
                            bDesignationAdded = False
                        End If

                        ' Same reload for employment types, cleared the same way.
                        If bEmploymentTypeAdded = True Then
                            objMaster.GetEmploymentTypes(dsEmploymentTypes)
                            bEmploymentTypeAdded = False
                        End If


                    Else
                        '' saving the error strings
                        ErrorString = ErrorString & "Row Number: " & RowCount & vbCrLf
                    End If

                    '' end of while block
                    RowCount = RowCount + 1
                End While

                ' With 3 inserts and 1 update, the message reads "Records Inserted: 3  and Records
                ' Updated: 1.", with two spaces before "and".
                ltlMessage.Text = "Records Inserted: " + InsertCount.ToString() + "  and Records Updated: " + UpdateCount.ToString() + "."
                If ErrorString <> "" Then
                    ' Skipped rows are joined by replacing each line break with a space. Rows 2
                    ' and 5 give " Rows skipped for missing EmployeeId: Row Number: 2 Row Number:
                    ' 5 ".
                    ltlMessage.Text = ltlMessage.Text & " Rows skipped for missing EmployeeId: " & ErrorString.Replace(vbCrLf, " ")
                End If

            Catch ex As Exception
                ' Any error from reading, the driver or an import call replaces the message with
                ' the exception text. Rows imported before the error have already been sent to
                ' ImportEmployee and stay that way.
                ltlMessage.Text = ex.Message
            Finally
                ' Cleanup errors are caught and ignored, so a failed delete cannot replace the
                ' message already shown. The check for the file also covers the case where the
                ' error happened before the file was written.
                Try
                    If File.Exists(filePath) Then
                        File.Delete(filePath)
                    End If
                Catch ex As IOException
                Catch ex As UnauthorizedAccessException
                End Try
            End Try
        Else
            ' Shown when no file was posted with the request.
            ltlMessage.Text = "Please select a file."

        End If

    End Sub
#End Region


End Class
