' Imports personal employee details from an uploaded Excel sheet for a chosen company. Page_Load
' fills the company list on the first request. btnOK_Click saves the upload under App_Docs with a
' unique name, reads the EmployeePersonal sheet through OLE DB and checks its header with
' CheckHeader. It then walks each data row, looks the employee up by id, copies the stored
' official fields from that record, adds the sheet's personal fields and passes the result to
' EmployeeManagement.ImportEmployee. Failed rows are collected in the dtResult field and shown in
' GridView1, the Finally block deletes the saved file, and lnk_FileFormat_Click sends the blank
' template workbook.
Imports System.IO
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Partial Class ImportEmployeesPersonal
    Inherits System.Web.UI.Page

    Dim defaultUploadPath As String = ""
    ''' <summary>
    ''' Holds one row per rejected sheet row. It is rebuilt at the start of each import click and
    ''' bound to GridView1 only when some row fails. As a page field it does not survive postbacks,
    ''' so each request starts with a fresh table.
    ''' </summary>
    Dim dtResult As New DataTable

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The list is bound only on the first request so that the user's company choice survives
        ' the postback from btnOK. The companies offered depend on the SystemUserId held in
        ' session.
        If Not IsPostBack Then
            Dim objMasters As New Masters

            Dim dsCompanies As New DataSet
            objMasters.GetCompanies(dsCompanies, Session("SystemUserId"))
            'drpCompany


            Dim drCompany As DataRow
            ' A placeholder row with CompanyId 0 is inserted at index 0 so the list opens on "-
            ' Select -". btnOK_Click treats a selected value of 0 as no company chosen.
            drCompany = dsCompanies.Tables(0).NewRow
            drCompany("CompanyId") = 0
            drCompany("CompanyName") = "- Select -"
            dsCompanies.Tables(0).Rows.InsertAt(drCompany, 0)

            drpCompny.DataSource = dsCompanies
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataBind()
        End If

    End Sub
    ''' <summary>
    ''' Runs the whole import in one request: it checks the company and file, stores and reads the
    ''' workbook, checks the header, processes rows one by one and reports a count plus any per-row
    ''' failures. Rows are independent, so an exception inside one row is recorded and the loop
    ''' moves on.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        ' The result table is recreated on every click so errors from an earlier import are never
        ' shown again. Its four columns match the values added for each failed row further down.
        dtResult = New DataTable
        dtResult.Columns.Add("EmployeeId", GetType(String))
        dtResult.Columns.Add("EmployeeName", GetType(String))
        dtResult.Columns.Add("SLNumber", GetType(Integer))
        dtResult.Columns.Add("Status", GetType(String))

        lblError.Visible = False


        Dim CompanyId As Integer = 0

        ' TryParse fails on an empty or non-numeric value, and 0 is the placeholder row, so both
        ' cases stop here before any file is saved.
        If (Not Integer.TryParse(drpCompny.SelectedValue, CompanyId)) OrElse CompanyId = 0 Then

            ltlMessage.Text = "Please select a company"
            Exit Sub

        End If


        If fileUpload.HasFile Then

            Dim objEmployeeManagement As New EmployeeManagement
            Dim objMaster As New Masters

            Dim DsDepartments As New DataSet
            objMaster.GetDepartments(CompanyId, "", DsDepartments)

            Dim DsDesignations As New DataSet
            objMaster.GetDesignations(DsDesignations)

            Dim DsEmploymentTypes As New DataSet
            objMaster.GetEmploymentTypes(DsEmploymentTypes)


            Dim DsShifts As New DataSet
            objMaster.GetShifts(DsShifts, False)

            Dim dsRules As New DataSet
            objMaster.GetAttendanceRules(dsRules)

            Dim bEmployeeAlreadyExists As Boolean = False
            Dim bProxymityCardAlreadyExists As Boolean = False
            Dim bESSLoginAlreadyExists As Boolean = False

            Dim DSEmployee As New DataSet
            Dim objEmployee As New Employee
            Dim EmployeeId As Integer = 0
            Dim CheckMessage As String = ""

            Dim AssetDirectory As String = ""
            Dim AssetDocument As String = ""
            Dim fileOK As Boolean = False


            ' Uploads are stored under the application's App_Docs folder, which is created on
            ' first use.
            AssetDirectory = Server.MapPath("App_Docs")

            If Not System.IO.Directory.Exists(AssetDirectory) Then
                System.IO.Directory.CreateDirectory(AssetDirectory)
            End If

            Dim FileName As String = ""
            Dim SaveLocation As String = ""

            ' A GUID in "N" format gives 32 hex digits, so each upload gets its own name and two
            ' users importing at once do not overwrite each other's file. The .xls extension is
            ' fixed whatever was uploaded.
            FileName = Guid.NewGuid().ToString("N") & ".xls"


            SaveLocation = AssetDirectory & "\" & FileName

            Dim FI As New FileInfo(SaveLocation)
            ' Covers the case of a name clash so that SaveAs writes a fresh file.
            If FI.Exists Then
                FI.Delete()
            End If


            ' The upload is written to disk first because the OLE DB providers open a workbook by
            ' file path, not from a stream.
            fileUpload.PostedFile.SaveAs(SaveLocation)

            Dim sDateFormat As String = ""

            sDateFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

            Dim LineS() As String = System.IO.File.ReadAllLines(SaveLocation)
            Dim Count As Integer = LineS.Length - 1

            Try


                Dim OleDriver As String

                Dim Architecture As String
                Architecture = Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")

                ' The provider is chosen from the process architecture string. For "AMD64",
                ' IndexOf returns 3, which is greater than 0, so ACE is used. For "x86" it returns
                ' -1, so Jet is used.
                If Architecture.IndexOf("64") > 0 Then

                    OleDriver = "Microsoft.ACE.OLEDB.12.0"
                Else
                    OleDriver = "Microsoft.Jet.OLEDB.4.0"
                End If


                Dim ConnBuilder As New OleDbConnectionStringBuilder
                ConnBuilder.Provider = OleDriver
                ConnBuilder.DataSource = SaveLocation
                ' Excel 8.0 targets the .xls workbook format. Imex=1 asks the driver to read
                ' mixed-type columns as text, so ids and phone numbers that mix digits and letters
                ' are not turned into nulls.
                ConnBuilder("Extended Properties") = "Excel 8.0;Imex=1;"
                Dim myConn As New OleDbConnection(ConnBuilder.ConnectionString)

                ' The sheet must be named EmployeePersonal. If it is missing, Fill throws, control
                ' lands in the outer Catch, and the file format message is shown with the
                ' provider's error text.
                Dim myDataAdapter As New Data.OleDb.OleDbDataAdapter("select * from [" & "EmployeePersonal" & "$]", myConn)
                myDataAdapter.TableMappings.Add("Table", "Net-informations.com")

                Dim dtSource As New Data.DataTable
                myDataAdapter.Fill(dtSource)

                myConn.Close()

                ' The column names taken from the sheet's header row are copied in sheet order,
                ' because CheckHeader compares them by position as one comma-joined string.
                Dim strArr(dtSource.Columns.Count - 1) As String
                Dim intColCount As Integer = 0

                For Each column As DataColumn In dtSource.Columns
                    strArr(intColCount) = column.ColumnName
                    intColCount += 1
                Next
                Dim Message As String = ""
                ' A header mismatch shows the message and stops the import before any row is read.
                CheckHeader(strArr, Message)

                ' Exit Sub here still runs the Finally block below, so the saved upload is removed
                ' even when the header is rejected.
                If Message <> "" Then
                    ltlMessage.Text = Message
                    Exit Sub
                End If

                Dim i As Integer = 0
                Dim RecordsImported As Integer = 0
                Dim objDatabaseOp As New DatabaseOp

                ' Gets one "Row Number" entry for each failed row. The index is the zero-based
                ' position among data rows, so the first row under the header is reported as 0.
                ' Whether this string is empty decides which summary message is shown.
                Dim ErrorRowNumbers As String = ""

                While i < dtSource.Rows.Count

                    ' SiNo is reset to 0 on each pass, so a blank or unconvertible SL cell shows 0
                    ' rather than the previous row's value.
                    Dim SiNo As Integer = 0

                    Dim bContinue As Boolean = False
                    Dim drNew As DataRow
                    drNew = dtSource.Rows(i)

                    ' Columns 1 to 22 are all the fields after SL in the 23-column header, so a
                    ' row with only a serial number, or nothing at all, is skipped and not counted
                    ' as an error. This indexing relies on CheckHeader having passed, which
                    ' guarantees the 23 columns.
                    If drNew.IsNull(1) And drNew.IsNull(2) And drNew.IsNull(3) And drNew.IsNull(4) And drNew.IsNull(5) And drNew.IsNull(6) And drNew.IsNull(7) And drNew.IsNull(8) And drNew.IsNull(9) And drNew.IsNull(10) And drNew.IsNull(11) And drNew.IsNull(12) And drNew.IsNull(13) And drNew.IsNull(14) And drNew.IsNull(15) And drNew.IsNull(16) And drNew.IsNull(17) And drNew.IsNull(18) And drNew.IsNull(19) And drNew.IsNull(20) And drNew.IsNull(21) And drNew.IsNull(22) Then

                        i = i + 1
                        Continue While

                    End If

                    bContinue = True


                    Dim objEmployee1 As New Employee

                    Try
                        SiNo = CType(Convert.ChangeType(dtSource.Rows(i)("SL"), TypeCode.Int32), Integer)
                    Catch ex As Exception

                    End Try

                    Try

                        ' Convert.ChangeType to String turns a blank cell into an empty string
                        ' instead of throwing, so a missing id reaches the outer else branch as
                        ' "EmployeeId not found". Single quotes are stripped and each "#" is
                        ' replaced by the fixed substitution text, the same cleanup used for every
                        ' text field below.
                        objEmployee1.EmployeeId = CType(Convert.ChangeType(dtSource.Rows(i)("EmployeeId"), TypeCode.String), String)
                        objEmployee1.EmployeeId = objEmployee1.EmployeeId.Trim.Replace("'", "").Replace("#", "@123456").Trim
                    Catch ex As Exception

                    End Try

                    If objEmployee1.EmployeeId <> "" Then


                        Dim dsEmployeeRecord As New DataSet
                        Dim iRecordNumber = 0


                        iRecordNumber = 0

                        ' GetEmployee fills dsEmployeeRecord and sets iRecordNumber. Only when
                        ' iRecordNumber is left at 0 does the row go on to be imported, with the
                        ' official fields below read from the first row of that data set's first
                        ' table. Any other value sends the row to the "First add official details"
                        ' result.
                        objEmployeeManagement.GetEmployee(objEmployee1.EmployeeId, dsEmployeeRecord, iRecordNumber)


                        If iRecordNumber = 0 Then

                            ' This Try covers the whole row. Anything thrown here that a field's
                            ' own Try does not catch, including a failure in ImportEmployee, is
                            ' recorded against this row in dtResult with the full exception text.
                            Try

                                Try

                                    ' Each sheet field has its own Try so that one bad cell does
                                    ' not abort the row. A blank cell comes back as DBNull, whose
                                    ' conversion to String throws, so the property keeps the value
                                    ' a new Employee starts with.
                                    objEmployee1.ContactNumber = CType(dtSource.Rows(i)("ContactNumber"), String)
                                    objEmployee1.ContactNumber = objEmployee1.ContactNumber.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try


                                Try
                                    objEmployee1.AlternateContactNumber = CType(dtSource.Rows(i)("AlternateContactNumber"), String)
                                    objEmployee1.AlternateContactNumber = objEmployee1.AlternateContactNumber.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.PersonalEMail = CType(dtSource.Rows(i)("PersonalEMail"), String)
                                    objEmployee1.PersonalEMail = objEmployee1.PersonalEMail.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.SpouseName = CType(dtSource.Rows(i)("SpouseName"), String)
                                    objEmployee1.SpouseName = objEmployee1.SpouseName.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.FatherName = CType(dtSource.Rows(i)("FatherName"), String)
                                    objEmployee1.FatherName = objEmployee1.FatherName.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.MotherName = CType(dtSource.Rows(i)("MotherName"), String)
                                    objEmployee1.MotherName = objEmployee1.MotherName.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.MotherName = CType(dtSource.Rows(i)("MotherName"), String)
                                    objEmployee1.MotherName = objEmployee1.MotherName.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try


                                ' The fixed date is kept when DOB is blank or unparseable. Parsing
                                ' uses the server's current culture, so "03/04/1990" is read in the
                                ' same day/month order as the server's short date pattern.
                                objEmployee1.DOB = "1900-01-01"
                                Try
                                    objEmployee1.DOB = Date.Parse(CType(dtSource.Rows(i)("DOB"), String), System.Globalization.CultureInfo.CurrentCulture).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
                                Catch ex As Exception

                                End Try

                                Try
                                    ' CInt throws on a blank cell or on text that is not a number.
                                    ' The -1 then marks the count as not given, which keeps it
                                    ' distinct from zero children.
                                    objEmployee1.NumberOfMaleChildren = CInt(dtSource.Rows(i)("NumberOfMaleChildren"))
                                Catch ex As Exception
                                    objEmployee1.NumberOfMaleChildren = -1

                                End Try

                                Try
                                    objEmployee1.NumberOfFemaleChildren = CInt(dtSource.Rows(i)("NumberOfFemaleChildren"))
                                Catch ex As Exception
                                    objEmployee1.NumberOfFemaleChildren = -1

                                End Try


                                Try
                                    objEmployee1.PresentAddress = CType(dtSource.Rows(i)("PresentAddress"), String)
                                    objEmployee1.PresentAddress = objEmployee1.PresentAddress.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try


                                Try
                                    objEmployee1.PermanentAddress = CType(dtSource.Rows(i)("PermanentAddress"), String)
                                    objEmployee1.PermanentAddress = objEmployee1.PermanentAddress.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.EmergencyContact = CType(dtSource.Rows(i)("EmergencyContact"), String)
                                    objEmployee1.EmergencyContact = objEmployee1.EmergencyContact.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.ModeOfTransport = CType(dtSource.Rows(i)("ModeOfTransport"), String)
                                    objEmployee1.ModeOfTransport = objEmployee1.ModeOfTransport.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.HealthInsurance = CType(dtSource.Rows(i)("HealthInsurance"), String)
                                    objEmployee1.HealthInsurance = objEmployee1.HealthInsurance.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.PassportDetails = CType(dtSource.Rows(i)("PassportDetails"), String)
                                    objEmployee1.PassportDetails = objEmployee1.PassportDetails.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.FoodPreference = CType(dtSource.Rows(i)("FoodPreference"), String)
                                    objEmployee1.FoodPreference = objEmployee1.FoodPreference.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try


                                Try
                                    objEmployee1.NationalID = CType(dtSource.Rows(i)("NationalID"), String)
                                    objEmployee1.NationalID = objEmployee1.NationalID.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.IncomeTax = CType(dtSource.Rows(i)("IncomeTax"), String)
                                    objEmployee1.IncomeTax = objEmployee1.IncomeTax.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try


                                Try
                                    objEmployee1.BankAccount = CType(dtSource.Rows(i)("BankAccount"), String)
                                    objEmployee1.BankAccount = objEmployee1.BankAccount.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try


                                Try
                                    objEmployee1.DrivingLicense = CType(dtSource.Rows(i)("DrivingLicense"), String)
                                    objEmployee1.DrivingLicense = objEmployee1.DrivingLicense.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try


                                Try
                                    objEmployee1.Hobbies = CType(dtSource.Rows(i)("Hobbies"), String)
                                    objEmployee1.Hobbies = objEmployee1.Hobbies.Trim.Replace("'", "").Replace("#", "@123456")
                                Catch ex As Exception

                                End Try


                                Try
                                    ' From here on the values come from the stored employee
                                    ' record, not the sheet. The object handed to ImportEmployee
                                    ' therefore carries the stored official details alongside the
                                    ' new personal ones. A missing or null column leaves the
                                    ' property unchanged.
                                    objEmployee1.EmployeeSex = CType(dsEmployeeRecord.Tables(0).Rows(0)("EmployeeSex"), String)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.BloodGroup = CType(dsEmployeeRecord.Tables(0).Rows(0)("BloodGroup"), String)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.EmployeeStatus = CType(dsEmployeeRecord.Tables(0).Rows(0)("EmployeeStatus"), String)
                                Catch ex As Exception

                                End Try



                                ' The stored date is formatted as yyyy-MM-dd and converted back to
                                ' Date, so any time of day is dropped. When the column is null or
                                ' absent, the fallback 1900-01-01 is kept; DOR uses 3000-01-01 as
                                ' its fallback instead.
                                Dim dtDOJ As Date = "1900-01-01"
                                Try
                                    dtDOJ = CType(dsEmployeeRecord.Tables(0).Rows(0)("DOJ"), Date).ToString("yyyy-MM-dd")
                                Catch ex As Exception

                                End Try

                                objEmployee1.DOJ = dtDOJ

                                Dim dtDOC As Date = "1900-01-01"
                                Try
                                    dtDOC = CType(dsEmployeeRecord.Tables(0).Rows(0)("DOC"), Date).ToString("yyyy-MM-dd")
                                Catch ex As Exception

                                End Try

                                objEmployee1.DOC = dtDOC

                                Dim dtDOR As Date = "3000-01-01"
                                Try
                                    dtDOR = CType(dsEmployeeRecord.Tables(0).Rows(0)("DOR"), Date).ToString("yyyy-MM-dd")
                                Catch ex As Exception

                                End Try

                                objEmployee1.DOR = dtDOR

                                Try
                                    objEmployee1.EMail = CType(dsEmployeeRecord.Tables(0).Rows(0)("Email"), String)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.FacilityCode = CType(dsEmployeeRecord.Tables(0).Rows(0)("FacilityCode"), String)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.CardNumber = CType(dsEmployeeRecord.Tables(0).Rows(0)("CardNumber"), String)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.Password = CType(dsEmployeeRecord.Tables(0).Rows(0)("Password"), String)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.ESSLogin = CType(dsEmployeeRecord.Tables(0).Rows(0)("ESSLogin"), String)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.ESSPassword = CType(dsEmployeeRecord.Tables(0).Rows(0)("ESSPassword"), String)
                                Catch ex As Exception

                                End Try


                                Try
                                    objEmployee1.DepartmentId = CType(dsEmployeeRecord.Tables(0).Rows(0)("DepartmentId"), Integer)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.DesignationId = CType(dsEmployeeRecord.Tables(0).Rows(0)("DesignationId"), Integer)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.EmploymentTypeId = CType(dsEmployeeRecord.Tables(0).Rows(0)("EmploymentTypeId"), Integer)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.ShiftId = CType(dsEmployeeRecord.Tables(0).Rows(0)("ShiftId"), Integer)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.AttendanceRuleId = CType(dsEmployeeRecord.Tables(0).Rows(0)("AttendanceRuleId"), Integer)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.AttendanceRuleId = CType(dsEmployeeRecord.Tables(0).Rows(0)("AttendanceRuleId"), Integer)
                                Catch ex As Exception

                                End Try

                                Try
                                    ' The stored columns OptionalHolidayGroup1 and
                                    ' OptionalHolidayGroup2 feed HolidayGroupId1 and
                                    ' HolidayGroupId2. Because the column names differ from the
                                    ' property names, a rename on either side must be matched
                                    ' here.
                                    objEmployee1.HolidayGroupId1 = CType(dsEmployeeRecord.Tables(0).Rows(0)("OptionalHolidayGroup1"), Integer)
                                Catch ex As Exception

                                End Try

                                Try
                                    objEmployee1.HolidayGroupId2 = CType(dsEmployeeRecord.Tables(0).Rows(0)("OptionalHolidayGroup2"), Integer)
                                Catch ex As Exception

                                End Try

                                ' iRecordNumber is reused as an output: 1 (added) and 2 (updated) both
                                ' count as imported.
                                iRecordNumber = 0
                                ' The company is read from the drop-down again rather than from
                                ' CompanyId. Within this request both come from the same
                                ' SelectedValue, so they hold the same number. The three empty
                                ' strings and False are passed unchanged for every row.
                                objEmployeeManagement.ImportEmployee(objEmployee1, CType(drpCompny.SelectedValue, Integer), iRecordNumber, Session("SystemUserId"), "", "", "", False)

                                ' Any other returned value is neither counted nor listed in
                                ' dtResult. The summary count can therefore be lower than the
                                ' number of processed rows even when the grid has no entry for the
                                ' difference.
                                If iRecordNumber = 1 OrElse iRecordNumber = 2 Then
                                    RecordsImported = RecordsImported + 1
                                End If


                            Catch ex As Exception
                                ' The row is listed with whatever id and name were set before the
                                ' failure, plus the serial number from the SL column, so the user
                                ' can find it in the sheet.
                                ErrorRowNumbers = ErrorRowNumbers & "Row Number: " & i.ToString & vbCrLf

                                dtResult.Rows.Add(objEmployee1.EmployeeId, objEmployee1.EmployeeName, SiNo, ex.ToString)

                            End Try
                        Else
                            ErrorRowNumbers = ErrorRowNumbers & "Row Number: " & i.ToString & vbCrLf
                            dtResult.Rows.Add(objEmployee1.EmployeeId, objEmployee1.EmployeeName, SiNo, "First add official details")

                        End If

                    Else
                        ErrorRowNumbers = ErrorRowNumbers & "Row Number: " & i.ToString & vbCrLf
                        ' The 0 goes into the string EmployeeId column as "0", since there is no
                        ' id to show.
                        dtResult.Rows.Add(0, objEmployee1.EmployeeName, SiNo, "EmployeeId not found")
                    End If

                    i = i + 1

                End While

                ' With no failures, only the count is shown. Otherwise the grid is bound and
                ' lblError is made visible so the user can open the list of failed rows.
                If ErrorRowNumbers = "" Then
                    ltlMessage.Text = "Total " & RecordsImported.ToString & " Employee personal details imported."
                Else
                    lblError.Visible = True

                    GridView1.DataSource = dtResult
                    GridView1.DataBind()

                    ltlMessage.Text = "Total " & RecordsImported.ToString & " Employee personal details imported.Some error occured while importing.You can see the error by clicking Display Error link."

                End If

            Catch ex As Exception

                ' Reached for failures outside the per-row handling, such as an unreadable
                ' workbook, a missing sheet or a provider that is not installed. The literal
                ' renders HTML, hence the line-break tags.
                ltlMessage.Text = "Please check file format.<br /><br />"
                ltlMessage.Text = ltlMessage.Text & ex.Message & "<br /><br />"

            Finally
                Try
                    ' Runs after success, after any caught failure and after the early exit on a
                    ' bad header. Only IOException is swallowed here, for example when the file is
                    ' still held open; any other delete failure propagates out of the handler.
                    System.IO.File.Delete(SaveLocation)
                Catch delEx As System.IO.IOException

                End Try
            End Try

        Else
            ltlMessage.Text = "Please select a file."
        End If


    End Sub


    ''' <summary>
    ''' Joins the sheet's column names with commas and compares the result with the fixed 23-name
    ''' list, exactly and case-sensitively. Order, spelling and case must all match, and an extra or
    ''' missing column also fails. Message is written only on a mismatch, so the caller must pass it
    ''' in empty and test it for empty afterwards.
    ''' </summary>
    Public Sub CheckHeader(ByVal Str() As String, ByRef Message As String)

        Dim DBHeader = "SL,EmployeeId,ContactNumber,AlternateContactNumber,PersonalEMail,SpouseName,FatherName,MotherName,DOB,NumberOfMaleChildren,NumberOfFemaleChildren" & _
                        ",PresentAddress,PermanentAddress,EmergencyContact,ModeOfTransport,HealthInsurance,PassportDetails,FoodPreference,NationalID,IncomeTax,BankAccount,DrivingLicense,Hobbies"


        Dim i = 0
        Dim FileHead As String = ""
        While i < Str.Length

            FileHead = FileHead & Str(i).ToString & ","
            i = i + 1

        End While

        ' Strips the trailing comma left by the loop. For "SL" and "EmployeeId" the loop builds
        ' "SL,EmployeeId," and this leaves "SL,EmployeeId". With no columns at all, LastIndexOf
        ' returns -1 and Remove throws, which the caller's outer Catch reports as a file format
        ' problem.
        Dim FileHeader As String = FileHead.Remove(FileHead.LastIndexOf(","))


        If DBHeader.Equals(FileHeader) Then

        Else

            Message = "File Header does not match.Please check the File Format."


        End If

    End Sub
    ''' <summary>
    ''' Streams the blank EmployeePersonal.xls template from the application's base folder as a
    ''' download named after the file. Content-Length comes from the file on disk, and Response.End
    ''' stops the rest of the page from being written into the download.
    ''' </summary>
    Protected Sub lnk_FileFormat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnk_FileFormat.Click
        Dim FileName As String = ""
        FileName = System.AppDomain.CurrentDomain.BaseDirectory & "\EmployeePersonal.xls"


        Dim FI As New System.IO.FileInfo(FileName)

        If FI.Exists Then
            Response.Clear()
            Response.AddHeader("Content-Disposition", "attachment; filename=" + FI.Name)
            Response.AddHeader("Content-Length", FI.Length.ToString())
            Response.ContentType = "application/octet-stream"
            Response.WriteFile(FI.FullName)
            Response.End()
        Else
            ' When the template is absent, this text is written into the normal page response
            ' instead of a download.
            Response.Write("This file does not exist.")

        End If


    End Sub
End Class
