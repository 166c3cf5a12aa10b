Imports System.Data.OleDb
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Public Partial Class ImportEmployeesShift
    Inherits Page
    Implements System.Web.SessionState.IRequiresSessionState
    Dim defaultUploadPath As String = ""
    ''' <summary>
    ''' Collects one row for each rejected cell or employee row. GridView1 shows it only when errors
    ''' occurred.
    ''' </summary>
    Dim dtResult As New DataTable
    ''' <summary>
    ''' Copies the Month and Year query values into labels, HTML-encoded. btnOK_Click builds every
    ''' shift date from these labels, so the page must be opened with both values.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Try
                lblMonth.Text = Server.HtmlEncode(Request.QueryString("Month"))
            Catch ex As Exception
            End Try
            Try
                lblYear.Text = Server.HtmlEncode(Request.QueryString("Year"))
            Catch ex As Exception
            End Try
        End If
    End Sub
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The result table is rebuilt on every click, so errors from an earlier upload never carry
        ' over.
        dtResult = New DataTable
        dtResult.Columns.Add("EmployeeId", GetType(String))
        dtResult.Columns.Add("RowNumber", GetType(Integer))
        dtResult.Columns.Add("ShiftDate", GetType(String))
        dtResult.Columns.Add("ShiftCode", GetType(String))
        dtResult.Columns.Add("Status", GetType(String))
        Dim i As Integer = 0
        lblError.Visible = False
        If fileUpload.HasFile Then
            'read employee  
            Dim objEmployee As New EmployeeManagement
            Dim objMaster As New Masters
            Dim SaveLocation As String = ""
            ' Each upload is saved under App_Docs with a new GUID file name, so two uploads cannot
            ' overwrite each other. The folder is created when it is missing, and the Finally
            ' block deletes the file.
            Dim uploadPath = Server.MapPath("App_Docs")
            If System.IO.Directory.Exists(uploadPath) = False Then
                System.IO.Directory.CreateDirectory(uploadPath)
            End If
            SaveLocation = uploadPath + "\" + Guid.NewGuid().ToString("N") + ".xls"

            Dim fi As IO.FileInfo = New IO.FileInfo(SaveLocation)
            If fi.Exists Then
                fi.Delete()
            End If
            fileUpload.PostedFile.SaveAs(SaveLocation)
            Dim [cDate] As String = ""
            [cDate] = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            Dim allText() As String = System.IO.File.ReadAllLines(SaveLocation)
            Dim nRows As Integer = allText.Length - 1
            Try
                ' Picks the OLE DB provider from the process architecture. A value with "64" after
                ' its first character, such as "AMD64", selects ACE; anything else selects Jet.
                Dim architecture As String = Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")
                Dim provider As String
                If architecture.IndexOf("64") > 0 Then
                    provider = "Microsoft.ACE.OLEDB.12.0"
                Else
                    provider = "Microsoft.Jet.OLEDB.4.0"
                End If
                ' HDR=No returns the header row as row 0 with generic column names. IMEX=1 reads
                ' mixed-type columns as text. The workbook must contain a sheet named
                ' EmployeeShift.
                Dim oleConn2 As New OleDb.OleDbConnection("provider=" & provider & ";Data Source='" & SaveLocation & "';Extended Properties='Excel 8.0;HDR=No;Imex=1;';")
                Dim oleDR2 As New OleDb.OleDbDataAdapter("select * from [EmployeeShift$]", oleConn2)
                oleDR2.TableMappings.Add("Table", "Net-informations.com")
                Dim dataTable2 As New DataTable
                oleDR2.Fill(dataTable2)
                oleConn2.Close()
                'send header row to common function to check header integrity 
                Dim headerString(dataTable2.Columns.Count - 1) As String
                Dim i1 As Integer = 0
                For Each cl As DataColumn In dataTable2.Columns
                    Dim s As String = ""
                    s = (dataTable2.Rows(0)(cl.ColumnName).ToString)
                    headerString(i1) = s
                    i1 += 1
                Next
                Dim mssg As String = ""
                ' CheckHeader fills mssg only on a mismatch. Any message stops the import before a
                ' row is saved, and Finally still deletes the file.
                Call CheckHeader(headerString, mssg)
                If mssg <> "" Then
                    ltlMessage.Text = mssg
                    Exit Sub
                End If
                ' Data starts at row 1. RowNumber starts at 0, so RowNumber + 1 in the results
                ' equals i, the row's index in the sheet.
                i = 1
                Dim objDbOp As New DatabaseOp
                Dim NewEmployee As Integer = 0
                Dim ModifiedEmployee As Integer = 0
                Dim strError As String = ""
                Dim nDeviceSRNo As Integer = 0
                Dim RowNumber As Integer = 0
                While i < dataTable2.Rows.Count
                    Dim MustContinue As Boolean = False
                    Dim dr1 As DataRow = dataTable2.Rows(i)
                    ' Skips a row only when all 32 columns, EmployeeId and days 1 to 31, are null.
                    ' The header check has already ensured exactly 32 columns, so indexes 0 to 31
                    ' exist.
                    If dr1.IsNull(0) And dr1.IsNull(1) And dr1.IsNull(2) And dr1.IsNull(3) And dr1.IsNull(4) And dr1.IsNull(5) And dr1.IsNull(6) And dr1.IsNull(7) And dr1.IsNull(8) And dr1.IsNull(9) And dr1.IsNull(10) And dr1.IsNull(11) And dr1.IsNull(12) And dr1.IsNull(13) And dr1.IsNull(14) And dr1.IsNull(15) And dr1.IsNull(16) And dr1.IsNull(17) And dr1.IsNull(18) And dr1.IsNull(19) And dr1.IsNull(20) And dr1.IsNull(21) And dr1.IsNull(22) And dr1.IsNull(23) And dr1.IsNull(24) And dr1.IsNull(25) And dr1.IsNull(26) And dr1.IsNull(27) And dr1.IsNull(28) And dr1.IsNull(29) And dr1.IsNull(30) And dr1.IsNull(31) Then
                        i += 1
                        RowNumber += 1
                        Continue While
                    End If
                    MustContinue = True
                    Dim objEmp As New Employee
                    Dim retId As Integer = 0
                    ' If reading the code or looking it up throws, retId stays 0 and the row is
                    ' reported below as not found in the database.
                    Try
                        objEmp.EmployeeId = Convert.ChangeType(dataTable2.Rows(i)(0), TypeCode.String)
                        objMaster.GetEmployeeIdByEmployeeCode(objEmp.EmployeeId, retId)
                    Catch ex As Exception
                        'employeeid is of decimal(18,0) type so wrong value may be entered
                    End Try
                    ' An empty code is reported with employee 0. A code with no matching id is
                    ' reported as not found in the database. Neither case saves anything.
                    If objEmp.EmployeeId <> "" Then
                        If retId <> 0 Then
                            objEmp.Id = retId
                            Try
                                Dim arrShifts As New ArrayList
                                ' Walks every header column and skips the one named "EmployeeId",
                                ' so i1 is both the column index and the position of the day
                                ' number.
                                For i1 = 0 To headerString.Length - 1
                                    Dim strDate = headerString(i1).ToString()
                                    If headerString(i1).ToString() = "EmployeeId" Then
                                        Continue For
                                    Else
                                        Try
                                            Dim ShiftId As Integer = 0
                                            Try
                                                ' Builds the date from the Year and Month labels and
                                                ' the day header. For example, Month=2 with the day
                                                ' column 30 fails to convert, so the cell goes to
                                                ' the Catch block below.
                                                Dim objDate As Date = CDate(lblYear.Text & "-" & lblMonth.Text & "-" & strDate)
                                                ' A blank cell adds no shift for that day and
                                                ' produces no error row.
                                                If Not String.IsNullOrEmpty(dataTable2.Rows(i)(i1).ToString) Then
                                                    objMaster.GetShiftIdByShiftCode(dataTable2.Rows(i)(i1).ToString, ShiftId)
                                                    If ShiftId <> 0 Then

                                                        Dim odate As New Date(CInt(lblYear.Text), CInt(lblMonth.Text), CInt(strDate), 0, 0, 0, 0)
                                                        ' Each entry has the form "ShiftId'yyyy-MM-dd". For
                                                        ' example, shift id 5 on day 3 of month 7 in year Y
                                                        ' gives "5'Y-07-03".
                                                        arrShifts.Add(ShiftId & "'" & odate.ToString("yyyy-MM-dd"))
                                                    Else
                                                        strError = strError & "Row Number: " & RowNumber.ToString & vbNewLine
                                                        dtResult.Rows.Add(objEmp.EmployeeId, RowNumber + 1, objDate.ToString("yyyy-MM-dd"), dataTable2.Rows(i)(i1).ToString, "Shiftcode not found")
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                ' Days past the month's end fail the date conversion; only a filled cell is an error.
                                                If Not String.IsNullOrEmpty(dataTable2.Rows(i)(i1).ToString) Then
                                                    strError = strError & "Row Number: " & RowNumber.ToString & vbNewLine
                                                    dtResult.Rows.Add(objEmp.EmployeeId, RowNumber + 1, strDate, dataTable2.Rows(i)(i1).ToString, "Invalid shift date or shift code")
                                                End If
                                            End Try
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Next
                                ' Saves all of the employee's collected shifts in one call, tagged
                                ' with the session's user id. Bad cells do not stop the valid ones
                                ' from being saved. The call and the count still happen when no
                                ' cell was valid. The count rises only when the call does not
                                ' throw.
                                objEmployee.UpdateEmployeeShiftByEmployeeId(objEmp.Id, arrShifts, CInt(Session("SystemUserId")))
                                nDeviceSRNo += 1
                            Catch ex As Exception
                                strError = strError & "Row Number: " & RowNumber.ToString & vbNewLine
                                dtResult.Rows.Add(objEmp.EmployeeId, RowNumber + 1, "", "", "Shift details not saved")
                            End Try
                        Else
                            strError = strError & "Row Number: " & i.ToString & vbNewLine
                            dtResult.Rows.Add(objEmp.EmployeeId, RowNumber + 1, "", "", "EmployeeId not found in database")
                        End If
                    Else
                        strError = strError & "Row Number: " & i.ToString & vbNewLine
                        dtResult.Rows.Add(0, RowNumber + 1, "", "", "EmployeeId not found")
                    End If
                    i += 1
                    RowNumber += 1
                End While
                ' Any error text switches the page to the error grid. In both cases the message
                ' reports how many employees were saved.
                If strError = "" Then
                    ltlMessage.Text = "Total " & (nDeviceSRNo).ToString() & " Employee shift details imported."
                Else
                    lblError.Visible = True
                    GridView1.DataSource = dtResult
                    GridView1.DataBind()
                    ltlMessage.Text = "Total " & (nDeviceSRNo).ToString() & " Employee shift details imported.Some error occured while importing.You can see the error by clicking Display Error link."
                End If
            Catch ex As Exception
                ltlMessage.Text = "Please check file format.<br /><br />"
                ltlMessage.Text &= ex.Message & "<br /><br />"
            Finally
                Try
                    ' Runs on every path, including the early Exit Sub after a bad header. A
                    ' failed delete is ignored so it does not hide the import's message.
                    If File.Exists(SaveLocation) Then File.Delete(SaveLocation)
                Catch
                End Try
            End Try
        Else
            ltlMessage.Text = "Please select a file."
        End If
    End Sub
    ''' <summary>
    ''' Joins the header cells with commas, drops the last comma and compares the result exactly
    ''' with the expected 32 names. Order, case and column count all have to match. Message is left
    ''' as it was on a match, so the caller passes it in empty.
    ''' </summary>
    Sub CheckHeader(ByVal Str() As String, ByRef Message As String)
        Dim HeaderString As String = "EmployeeId,1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20,21,22,23,24,25,26,27,28,29,30,31"
        Dim i As Integer = 0
        Dim retStr As String = ""
        While i < Str.Length
            retStr &= Str(i).ToString() & ","
            i += 1
        End While
        Dim FinalString As String = retStr.Remove(retStr.LastIndexOf(","))

        If HeaderString.Equals(FinalString) Then
        Else
            Message = "File Header does not match.Please check the File Format."
        End If
    End Sub
    ''' <summary>
    ''' Sends the EmployeeShift.xls template from the application's base folder as a download.
    ''' Response.End stops the rest of the page from being written into the file.
    ''' </summary>
    Protected Sub lnk_FileFormat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnk_FileFormat.Click
        Dim sFileName As String = ""
        sFileName = AppDomain.CurrentDomain.BaseDirectory & "\EmployeeShift.xls"
        Dim toDownload As New FileInfo(sFileName)
        If toDownload.Exists Then
            Response.Clear()
            Response.AddHeader("Content-Disposition", "attachment; filename=" + toDownload.Name)
            Response.AddHeader("Content-Length", toDownload.Length.ToString())
            Response.ContentType = "application/octet-stream"
            Response.WriteFile(toDownload.FullName)
            Response.End()
        Else
            'If the file does not exist: 
            Response.Write("This file does not exist.")
        End If
    End Sub
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Response.Redirect("ShiftScheduling.aspx")
    End Sub

End Class
