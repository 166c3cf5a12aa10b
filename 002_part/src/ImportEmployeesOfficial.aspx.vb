Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Globalization

Partial Public Class ImportEmployeesOfficial
    Inherits System.Web.UI.Page

    Dim defaultUploadPath As String = ""
    ''' <summary>
    ''' Per-request table of rows that failed to import. btnOK_Click rebuilds it on each click and
    ''' binds it to GridView1 only when at least one row failed, since page fields do not survive
    ''' between requests.
    ''' </summary>
    Dim dtResult As New DataTable


    ''' <summary>
    ''' On the first GET only, fills the company list for the signed-in system user and puts a "-
    ''' Select -" entry with id 0 at the top. btnOK_Click treats 0 as no choice, and skipping
    ''' postbacks keeps the user's selection from being rebound away.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim objMaster As New FenreNorLibrary.Masters
            Dim dsCompanies As New DataSet
            objMaster.GetCompanies(dsCompanies, CInt(Session("SystemUserId")))
            Dim dr As DataRow = dsCompanies.Tables(0).NewRow
            dr.Item("CompanyId") = 0
            dr.Item("CompanyName") = "- Select -"
            dsCompanies.Tables(0).Rows.InsertAt(dr, 0)
            drpCompny.DataSource = dsCompanies
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' Saves the uploaded workbook under a unique name, reads its EmployeeOffical sheet through OLE
    ''' DB and checks the header row. It then imports each data row as an employee of the chosen
    ''' company, creating missing departments, designations and employment types along the way. Rows
    ''' that cannot be imported are collected in dtResult for display, and the saved file is removed
    ''' in the Finally block however the import ends.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Status holds the failure text. EmployeeId is a string column, so the numeric 0 written
        ' for a row without an id is stored as "0".
        dtResult = New DataTable
        dtResult.Columns.Add("EmployeeId", GetType(String))
        dtResult.Columns.Add("EmployeeName", GetType(String))
        dtResult.Columns.Add("SLNumber", GetType(Integer))
        dtResult.Columns.Add("Status", GetType(String))

        Dim iCompnayId As Integer = 0
        lblError.Visible = False

        ' Rejects both a value that is not a number and the placeholder 0 added in Page_Load.
        If Not Int32.TryParse(drpCompny.SelectedValue, iCompnayId) OrElse iCompnayId = 0 Then
            ltlMessage.Text = "Please select a company"
            Exit Sub
        End If

        If fileUpload.HasFile Then
            Dim objEmployeeMang As New FenreNorLibrary.EmployeeManagement
            Dim objMaster As New FenreNorLibrary.Masters
            Dim dsDepartments As New DataSet
            ' Master lists are loaded once up front, so each row resolves names by filtering these
            ' in-memory tables. Departments are the only list scoped to the chosen company.
            objMaster.GetDepartments(CInt(drpCompny.SelectedValue), "", dsDepartments)

            Dim dsDesignations As New DataSet
            objMaster.GetDesignations(dsDesignations)

            Dim dsEmployementTypes As New DataSet
            objMaster.GetEmploymentTypes(dsEmployementTypes)

            Dim dsShifts As New DataSet
            objMaster.GetShifts(dsShifts, False)

            Dim dsHolidayGroups As New DataSet
            objMaster.GetHolidayGroups(dsHolidayGroups, False)


            Dim dsRules As New DataSet
            objMaster.GetAttendanceRules(dsRules)

            ' Set when a row creates a new department, designation or employment type. The
            ' matching list is then reloaded after that row, so later rows with the same name find
            ' the new entry instead of creating it again.
            Dim departmentAdd As Boolean = False
            Dim designationAdd As Boolean = False
            Dim employementTypeAdd As Boolean = False

            'TO CREATE EMPLOYEE MODEL
            Dim dsEmployees As New DataSet
            Dim EmployeeObj As New FenreNorLibrary.Employee

            Dim fileRowCount As Integer = 0
            Dim line As String = ""
            Dim Uploadpath As String = ""
            ' App_Docs is resolved relative to this page's folder and created on first use.
            Uploadpath = Server.MapPath("App_Docs")

            If Not Directory.Exists(Uploadpath) Then
                Directory.CreateDirectory(Uploadpath)
            End If

            Dim CompleteFile As String = ""
            Dim Filename As String = ""
            Filename = fileUpload.PostedFile.FileName

            ' The saved name is a fresh GUID with an .xls extension, so the client's file name is
            ' never used on disk and separate uploads get separate paths. The connection string
            ' below opens this path as an Excel 8.0 workbook.
            Filename = Guid.NewGuid().ToString("N") & ".xls"
            CompleteFile = Path.Combine(Uploadpath, Filename)

            Dim savedFile As New IO.FileInfo(CompleteFile)
            If (savedFile.Exists) Then savedFile.Delete()
            fileUpload.PostedFile.SaveAs(CompleteFile)

            Dim excelDateFormat As String = ""
            excelDateFormat = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

            Dim lines() As String = File.ReadAllLines(CompleteFile)
            Dim count As Integer = lines.Length - 1
            Const sheetName As String = "EmployeeOffical"


            Try
                ' Picks the OLE DB provider from the process architecture. For "AMD64",
                ' IndexOf("64") is 3, so the ACE 12.0 provider is used; for "x86" it is -1, so Jet
                ' 4.0 is used.
                Dim pa As String = System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")
                Dim providerName As String
                If pa.IndexOf("64") > 0 Then
                    providerName = "Microsoft.ACE.OLEDB.12.0"
                Else
                    providerName = "Microsoft.Jet.OLEDB.4.0"
                End If

                ' Excel 8.0 is the binary .xls format, and IMEX=1 makes the driver read columns
                ' with mixed content as text. With no HDR setting, the first sheet row supplies
                ' the column names that CheckHeader compares.
                Dim connectionString As String = "provider=" & providerName & ";Data Source='" & CompleteFile & "';Extended Properties='Excel 8.0;Imex=1;';"
                ' * Create a new connection.
                Dim connection As New System.Data.OleDb.OleDbConnection(connectionString)

                ' The trailing $ is the OLE DB syntax for a whole worksheet. The workbook must
                ' therefore have a sheet named exactly EmployeeOffical, or Fill throws and the
                ' outer Catch reports a format problem.
                Dim adapter As New System.Data.OleDb.OleDbDataAdapter("select * from [" & sheetName & "$]", connection)
                ' * Map the result to a new table named 'Net-informations.com' in the dataset.
                adapter.TableMappings.Add("Table", "Net-informations.com")
                ' * Populate the dataset.
                Dim dt As New DataTable
                ' Fill opens and closes the connection itself when it is not already open.
                adapter.Fill(dt)
                connection.Close()

                ' Collects the column names in sheet order so CheckHeader can compare them as one
                ' comma-joined string.
                Dim ColumnHead(dt.Columns.Count - 1) As String
                Dim i As Integer = 0
                For Each Column As DataColumn In dt.Columns
                    ColumnHead(i) = Column.ColumnName
                    i = i + 1
                Next
                Dim ErrorMessage As String = ""
                CheckHeader(ColumnHead, ErrorMessage)

                ' Exit Sub inside the Try still runs the Finally block, so the saved upload is
                ' deleted on a header mismatch as well.
                If ErrorMessage <> "" Then
                    ltlMessage.Text = ErrorMessage
                    Exit Sub
                End If


                Dim k As Integer = 0

                Dim objDb As New FenreNorLibrary.DatabaseOp
                Dim iUpdated As Integer = 0
                Dim iSuccess As Integer = 0
                ' Only tested for being empty at the end; any text in it means at least one row
                ' went to dtResult.
                Dim sCompanyFailed As String = ""

                ' k is the zero-based index of the data row within dt, not counting the header
                ' row. It is also the number written into the failure messages.
                While k < dt.Rows.Count

                    Dim bEntryExists As Boolean = False

                    Dim dr As DataRow = dt.Rows(k)

                    ' A row whose columns 1 through 19 are all empty is skipped silently and not
                    ' reported, whatever its SL cell holds. The header check has already
                    ' guaranteed 20 columns, so these indexes exist.
                    If dr.IsNull(1) And dr.IsNull(2) And dr.IsNull(3) And dr.IsNull(4) And dr.IsNull(5) And dr.IsNull(6) And dr.IsNull(7) And dr.IsNull(8) _
                    And dr.IsNull(9) And dr.IsNull(10) And dr.IsNull(11) And dr.IsNull(12) And dr.IsNull(13) And dr.IsNull(14) And dr.IsNull(15) And dr.IsNull(16) _
        And dr.IsNull(17) And dr.IsNull(18) And dr.IsNull(19) Then
                        k += 1
                        Continue While
                    End If

                    bEntryExists = True
                    Dim SL As Integer = 0
                    Dim EmployeeObje As New FenreNorLibrary.Employee

                    Try
                        ' SL is only used in the failure report; a blank or non-numeric cell
                        ' leaves it 0.
                        SL = CInt(Convert.ChangeType(dt.Rows(k)("SL"), TypeCode.Int32))
                    Catch ex As Exception


                    End Try

                    Try
                        ' A blank cell converts to an empty string through DBNull's IConvertible
                        ' implementation, which sends the row to the "EmployeeId not found" branch
                        ' below.
                        EmployeeObje.EmployeeId = CType(Convert.ChangeType(dt.Rows(k)("EmployeeId"), TypeCode.String), String)
                        ' Apostrophes are stripped here and in every text field below. For the
                        ' names used later, this also keeps them from ending the single-quoted
                        ' literals in the DataTable.Select filters.
                        EmployeeObje.EmployeeId = EmployeeObje.EmployeeId.Trim.Replace("'", "").Replace("#", "@123456").Trim()
                        EmployeeObje.NumberOfFingerprint = 0
                        EmployeeObje.FaceCount = 0
                    Catch ex As Exception

                    End Try

                    If EmployeeObje.EmployeeId <> "" Then

                        ' Each cell is read in its own Try, so a blank cell (CType of DBNull to
                        ' String throws) leaves that property at its default instead of failing
                        ' the row. Only errors in the lookups and the import call below reach the
                        ' outer Catch.
                        Try
                            Try
                                EmployeeObje.EmployeeName = CType(dt.Rows(k)("EmployeeName"), String)
                                EmployeeObje.EmployeeName = EmployeeObje.EmployeeName.Trim.Replace("'", "").Replace("#", "@123456")

                            Catch ex As Exception

                            End Try

                            Try
                                EmployeeObje.EmployeeSex = CType(dt.Rows(k)("EmployeeSex"), String)
                                EmployeeObje.EmployeeSex = EmployeeObje.EmployeeSex.Trim.Replace("'", "").Replace("#", "@123456")
                                ' Keeps only the upper-cased first letter. "female" becomes "F"
                                ' and "x" falls back to "M"; an empty or blank cell throws in
                                ' CType or Substring and also ends as "M".
                                EmployeeObje.EmployeeSex = EmployeeObje.EmployeeSex.Substring(0, 1).ToUpper
                                If EmployeeObje.EmployeeSex = "M" Or EmployeeObje.EmployeeSex = "F" Then
                                Else
                                    EmployeeObje.EmployeeSex = "M"
                                End If
                            Catch ex As Exception
                                EmployeeObje.EmployeeSex = "M"

                            End Try

                            Try
                                EmployeeObje.BloodGroup = CType(dt.Rows(k)("BloodGroup"), String)
                                EmployeeObje.BloodGroup = EmployeeObje.BloodGroup.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try

                            Dim Department As String = ""
                            Try
                                Department = CType(dt.Rows(k)("Department"), String)
                                Department = Department.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try

                            Try
                                EmployeeObje.EmployeeStatus = CType(dt.Rows(k)("EmployeeStatus"), String)
                                EmployeeObje.EmployeeStatus = EmployeeObje.EmployeeStatus.Trim.Replace("'", "").Replace("#", "@123456")
                                ' The comparison is case-sensitive, so "active" or "Inactive" is
                                ' replaced by an empty status.
                                If EmployeeObje.EmployeeStatus = "Active" Or EmployeeObje.EmployeeStatus = "InActive" Then
                                Else
                                    EmployeeObje.EmployeeStatus = ""
                                End If
                            Catch ex As Exception
                                EmployeeObje.EmployeeStatus = ""

                            End Try


                            Dim Designation As String = ""
                            Try
                                Designation = CType(dt.Rows(k)("Designation"), String)
                                Designation = Designation.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception


                            End Try

                            Dim DefaultShift As String = ""
                            Try
                                DefaultShift = CType(dt.Rows(k)("DefaultShift"), String)
                                DefaultShift = DefaultShift.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try

                            Dim EmploymentType As String = ""
                            Try
                                EmploymentType = CType(dt.Rows(k)("EmploymentType"), String)
                                EmploymentType = EmploymentType.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try

                            Dim AttendanceRule As String = ""
                            Try
                                AttendanceRule = CType(dt.Rows(k)("AttendanceRule"), String)
                                AttendanceRule = AttendanceRule.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try

                            ' Dates default to 1900-01-01 here and for DOC, and to 3000-01-01 for
                            ' DOR, when the cell is blank or unparsable. A cell the driver returns
                            ' as DateTime is formatted directly. A text cell is parsed with
                            ' invariant culture, so "03/15/2020" becomes 2020-03-15, while
                            ' "15/03/2020" fails and keeps the default.
                            EmployeeObje.DOJ = "1900-01-01"
                            Try


                                ' DataRow column lookup falls back to a case-insensitive match, so
                                ' "DOj" finds the DOJ column required by CheckHeader.
                                EmployeeObje.DOJ = Convert.ToDateTime(dt.Rows(k)("DOj"), CultureInfo.InvariantCulture).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
                            Catch ex As Exception

                            End Try


                            EmployeeObje.DOC = "1900-01-01"
                            Try
                                EmployeeObje.DOC = Convert.ToDateTime(dt.Rows(k)("DOC"), CultureInfo.InvariantCulture).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
                            Catch ex As Exception

                            End Try


                            EmployeeObje.DOR = "3000-01-01"
                            Try
                                EmployeeObje.DOR = Convert.ToDateTime(dt.Rows(k)("DOR"), CultureInfo.InvariantCulture).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
                            Catch ex As Exception

                            End Try

                            Try
                                EmployeeObje.EMail = CType(dt.Rows(k)("OfficialEmailId"), String)
                                EmployeeObje.EMail = EmployeeObje.EMail.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try


                            'CardFacilityCode
                            '    CardNumber

                            Try
                                ' ToString instead of CType means a blank cell becomes an empty
                                ' string and a numeric cell becomes its text, rather than
                                ' throwing.
                                EmployeeObje.FacilityCode = dt.Rows(k)("CardFacilityCode").ToString()
                                EmployeeObje.FacilityCode = EmployeeObje.FacilityCode.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try

                            Try
                                EmployeeObje.CardNumber = CType(dt.Rows(k)("CardNumber"), String)
                                EmployeeObje.CardNumber = EmployeeObje.CardNumber.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try

                            'AccessPassword
                            Try
                                EmployeeObje.Password = CType(dt.Rows(k)("AccessPassword"), String)
                                EmployeeObje.Password = EmployeeObje.Password.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try

                            Try
                                ' The ESS login is not read from the sheet; it is the cleaned
                                ' EmployeeId.
                                EmployeeObje.ESSLogin = EmployeeObje.EmployeeId
                                EmployeeObje.ESSLogin = EmployeeObje.EmployeeId

                            Catch ex As Exception

                            End Try

                            Try

                                ' Likewise set from the cleaned EmployeeId rather than from a
                                ' sheet column.
                                EmployeeObje.ESSPassword = EmployeeObje.EmployeeId
                                EmployeeObje.ESSPassword = EmployeeObje.EmployeeId
                            Catch ex As Exception

                            End Try


                            Dim cOptionalHoliday1 As String = ""
                            Try
                                cOptionalHoliday1 = CType(dt.Rows(k)("OptionalHolidayGroup1"), String)
                                cOptionalHoliday1 = cOptionalHoliday1.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try


                            Dim cOptionalHoliday2 As String = ""
                            Try
                                cOptionalHoliday2 = CType(dt.Rows(k)("OptionalHolidayGroup2"), String)
                                cOptionalHoliday2 = cOptionalHoliday2.Trim.Replace("'", "").Replace("#", "@123456")
                            Catch ex As Exception

                            End Try

                            ' iRes receives results from the AddEdit calls below. It is reset to 0
                            ' before ImportEmployee, whose result decides the counters.
                            Dim iRes As Integer = 0
                            Dim drFilter As DataRow()
                            ' A name found in the cached list gives its id directly. An unknown
                            ' department is created for the selected company, with the employee's
                            ' DepartmentId handed to the call, and the list is reloaded after this
                            ' row.
                            If Department <> "" Then
                                drFilter = dsDepartments.Tables(0).Select("DepartmentName = '" & Department & "'")
                                If drFilter.Length > 0 Then
                                    EmployeeObje.DepartmentId = CInt(drFilter(0).Item("DepartmentId"))
                                Else
                                    objMaster.AddEditDepartment(drpCompny.SelectedValue, Department, 0, Department, "", EmployeeObje.DepartmentId, iRes)
                                    departmentAdd = True
                                End If
                            End If

                            ' Designations and employment types follow the same find-or-create
                            ' rule, but are not scoped to a company.
                            If Designation <> "" Then
                                drFilter = dsDesignations.Tables(0).Select("Designation = '" & Designation & "'")
                                If drFilter.Length > 0 Then
                                    EmployeeObje.DesignationId = CInt(drFilter(0).Item("DesignationId"))
                                Else
                                    objMaster.AddEditDesignation(Designation, 0, "", EmployeeObje.DesignationId, iRes)
                                    designationAdd = True
                                End If
                            End If

                            If EmploymentType <> "" Then
                                drFilter = dsEmployementTypes.Tables(0).Select("EmploymentType = '" & EmploymentType & "'")
                                If drFilter.Length > 0 Then
                                    EmployeeObje.EmploymentTypeId = CInt(drFilter(0).Item("EmploymentTypeId"))
                                Else
                                    objMaster.AddEditEmploymentType(EmploymentType, "", EmployeeObje.EmploymentTypeId, iRes)
                                    employementTypeAdd = True
                                End If
                            End If

                            ' Shifts, attendance rules and holiday groups are never created. An
                            ' unknown name sets the id to 0, and an empty cell leaves whatever
                            ' default the Employee object has.
                            If DefaultShift <> "" Then
                                drFilter = dsShifts.Tables(0).Select("Shift = '" & DefaultShift & "'")
                                If drFilter.Length > 0 Then
                                    EmployeeObje.ShiftId = CInt(drFilter(0).Item("ShiftId"))
                                Else
                                    EmployeeObje.ShiftId = 0
                                End If
                            End If

                            If AttendanceRule <> "" Then
                                drFilter = dsRules.Tables(0).Select("AttendanceRule = '" & AttendanceRule & "'")
                                If drFilter.Length > 0 Then
                                    EmployeeObje.AttendanceRuleId = CInt(drFilter(0).Item("AttendanceRuleId"))
                                Else
                                    EmployeeObje.AttendanceRuleId = 0
                                End If
                            End If


                            ' Both optional holiday groups are resolved against the same holiday
                            ' group list.
                            If cOptionalHoliday1 <> "" Then

                                drFilter = dsHolidayGroups.Tables(0).Select("HolidayGroupName = '" & cOptionalHoliday1 & "'")
                                If drFilter.Length > 0 Then
                                    EmployeeObje.HolidayGroupId1 = CInt(drFilter(0).Item("HolidayGroupId"))
                                Else
                                    EmployeeObje.HolidayGroupId1 = 0
                                End If

                            End If


                            If cOptionalHoliday2 <> "" Then

                                drFilter = dsHolidayGroups.Tables(0).Select("HolidayGroupName = '" & cOptionalHoliday2 & "'")
                                If drFilter.Length > 0 Then
                                    EmployeeObje.HolidayGroupId2 = CInt(drFilter(0).Item("HolidayGroupId"))
                                Else
                                    EmployeeObje.HolidayGroupId2 = 0
                                End If

                            End If

                            iRes = 0
                            ' iRes 1 is counted as a new employee and 2 as an update. Any other
                            ' value is counted as neither and is not reported as a failure.
                            objEmployeeMang.ImportEmployee(EmployeeObje, CInt(drpCompny.SelectedValue), iRes, CInt(Session("SystemUserId")), _
                                                           "", "", "", False)
                            If iRes = 1 Then
                                iSuccess += 1
                            End If
                            If iRes = 2 Then
                                iUpdated += 1
                            End If

                            ' The flags are cleared only here, after the import call returns. If a
                            ' row fails after creating an entry, its reload happens after the next
                            ' row that gets this far.
                            If departmentAdd = True Then
                                objMaster.GetDepartments(CInt(drpCompny.SelectedValue), "", dsDepartments)
                                departmentAdd = False
                            End If
                            If designationAdd = True Then
                                objMaster.GetDesignations(dsDesignations)
                                designationAdd = False
                            End If
                            If employementTypeAdd = True Then
                                objMaster.GetEmploymentTypes(dsEmployementTypes)
                                employementTypeAdd = False
                            End If


                        Catch ex As Exception
                            ' Any exception from the lookups, the AddEdit calls or ImportEmployee
                            ' lands here. The full exception text, stack trace included, becomes
                            ' the row's Status in the error grid.
                            sCompanyFailed &= "Row Number: " & k.ToString & vbNewLine
                            dtResult.Rows.Add(New Object() {EmployeeObje.EmployeeId, EmployeeObje.EmployeeName, SL, ex.ToString})

                        End Try

                    Else
                        sCompanyFailed &= "Row Number: " & k.ToString & vbNewLine
                        ' A row without an EmployeeId is reported with 0 as its id. Its name is
                        ' whatever the Employee object holds, since the name cell is only read for
                        ' rows that have an id.
                        dtResult.Rows.Add(New Object() {0, EmployeeObje.EmployeeName, SL, "EmployeeId not found"})
                    End If

                    k += 1
                End While

                ' The imported total adds new and updated employees. The grid and lblError are
                ' shown only when some row failed.
                If sCompanyFailed = "" Then
                    ltlMessage.Text = "Total " & (iSuccess + iUpdated).ToString & " Employee official details imported."
                Else
                    lblError.Visible = True
                    GridView1.DataSource = dtResult
                    GridView1.DataBind()
                    ltlMessage.Text = "Total " & (iSuccess + iUpdated).ToString & " Employee official details imported.Some error occured while importing.You can see the error by clicking Display Error link."
                End If

            Catch ex As Exception
                ' Reached for workbook-level problems such as a missing sheet, an unavailable OLE
                ' DB provider or an empty header. The exception message is written into the
                ' Literal as HTML alongside the line breaks.
                ltlMessage.Text = "Please check file format.<br /><br />"
                ltlMessage.Text &= ex.Message & "<br /><br />"

            Finally
                Try
                    ' Runs on success, on the header Exit Sub and after any exception, so uploads
                    ' do not accumulate in App_Docs; a failure to delete is ignored.
                    If File.Exists(CompleteFile) Then File.Delete(CompleteFile)
                Catch
                End Try
            End Try
        Else
            ltlMessage.Text = "Please select a file."

        End If

    End Sub

    ''' <summary>
    ''' Leaves Message untouched when the header matches, so the caller's empty string signals
    ''' success; any other header sets the mismatch text.
    ''' </summary>
    Sub CheckHeader(ByVal Str() As String, ByRef Message As String)

        ' The comparison is exact and ordinal: all 20 names, in this order and case, with nothing
        ' extra. A sheet with an additional column, or a renamed one such as "Sex" for
        ' "EmployeeSex", fails.
        Dim RequiredStr As String = "SL,EmployeeId,EmployeeName,EmployeeSex,BloodGroup,Department,EmployeeStatus,Designation,DefaultShift,EmploymentType,AttendanceRule,DOJ,DOC,DOR,OfficialEmailId,CardFacilityCode,CardNumber,AccessPassword,OptionalHolidayGroup1,OptionalHolidayGroup2"
        Dim k As Integer = 0
        Dim ActualHeader As String = ""
        While k < Str.Length
            ActualHeader &= Str(k).ToString & ","
            k += 1
        End While
        ' Drops the trailing comma, so {"SL","EmployeeId"} gives "SL,EmployeeId," and then
        ' "SL,EmployeeId". With no columns the string is empty, LastIndexOf returns -1 and Remove
        ' throws, which the caller's outer Catch turns into the file format message.
        ActualHeader = ActualHeader.Remove(ActualHeader.LastIndexOf(","))
        If RequiredStr.Equals(ActualHeader) Then Exit Sub
        Message = "File Header does not match.Please check the File Format."
    End Sub

    ''' <summary>
    ''' Sends the blank template workbook from the application's base directory as a download, and
    ''' Response.End stops the rest of the page from being rendered into the file. If the template
    ''' is missing, a plain message is written into the page instead.
    ''' </summary>
    Protected Sub lnk_FileFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnk_FileFormat.Click
        Dim Filename As String = ""
        Filename = AppDomain.CurrentDomain.BaseDirectory & "\EmployeeOffical.xls"
        Dim file As New System.IO.FileInfo(Filename)
        If file.Exists Then
            Response.Clear()
            Response.AddHeader("Content-Disposition", "attachment; filename=" & file.Name)
            Response.AddHeader("Content-Length", file.Length.ToString())
            Response.ContentType = "application/octet-stream"
            Response.WriteFile(file.FullName)
            Response.End()

        Else
            Response.Write("This file does not exist.")
        End If
    End Sub
End Class
