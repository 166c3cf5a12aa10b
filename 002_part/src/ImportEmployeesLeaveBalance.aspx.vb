Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.Mail
Imports FenreNorLibrary
Imports System.IO
Imports System.Globalization

Partial Public Class ImportEmployeesLeaveBalance
    Inherits System.Web.UI.Page
    Dim defaultUploadPath As String = ""
    ''' <summary>
    ''' Leave-type rows read through their LeaveTypeCode, LeaveTypeId and YearlyLimit columns. The
    ''' field is Shared, and btnOK_Click replaces it at the start of every upload before any CSV
    ''' line is checked or imported.
    ''' </summary>
    Public Shared objLeaveTypeListView As New DataView
    Private dtResult As New DataTable
    Dim objMasters As New Masters
    Dim objEmployeeManagement As New EmployeeManagement
    ''' <summary>
    ''' Passed ByRef into the library calls and reset to 0 at the start of each upload.
    ''' </summary>
    Dim ErrorCode As Integer = 0


#Region "Page Load"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            Try
                ' The encoded Year from the query string is the year for every leave-limit lookup
                ' and update during the import.
                Me.lblYear.Text = HttpUtility.HtmlEncode(Request.QueryString("Year"))
            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region
#Region "GetEmployeeLeaveBalancevalueFromCSVFile"
    ''' <summary>
    ''' Processes one data line. Column 0 is the employee id with quotes stripped. Each later column
    ''' is matched to a leave type by the header name at the same position, so header must be the
    ''' list CheckHeader built from this file. A non-zero cell is added to the employee's current
    ''' limit for that type and year. Example: no stored limit, YearlyLimit 12 and cell 3 give 15
    ''' saved.
    ''' </summary>
    Public Sub GetEmployeeLeaveBalancevalueFromCSVFile(ByVal Str() As String, ByVal header() As String, ByRef objemployee As Employee, ByRef strError As String)
        objemployee.EmployeeId = Str.GetValue(0).ToString.Replace("""", "")
        For k As Integer = 1 To Str.Length - 1
            For i As Integer = 0 To objLeaveTypeListView.Count - 1
                If header.GetValue(k) = objLeaveTypeListView.Item(i).Item("LeaveTypeCode") Then
                    ' A zero cell leaves that leave type untouched. A non-numeric or empty cell
                    ' makes CDbl throw, which ends the whole import in btnOK_Click's Catch; lines
                    ' already written are not rolled back here.
                    If CDbl(Str.GetValue(k).ToString.Replace("""", "")) = 0 Then
                    Else
                        Dim objdtEmployeeId As New System.Data.DataSet
                        objEmployeeManagement.GetEmployee(objemployee.EmployeeId, objdtEmployeeId, ErrorCode)
                        ' An unknown employee id skips the column without setting strError, so the
                        ' row still counts as imported.
                        If objdtEmployeeId.Tables.Count = 0 OrElse objdtEmployeeId.Tables(0).Rows.Count = 0 Then
                        Else

                            objemployee.Id = CInt(objdtEmployeeId.Tables(0).Rows(0)("Id").ToString)
                            Dim LeaveBalance As Double = -1
                            objEmployeeManagement.GetEmployeeLeaveLimitByLeaveTypeID(objemployee.Id, CInt(objLeaveTypeListView.Item(i).Item("LeaveTypeId")), Me.lblYear.Text, strError, LeaveBalance)
                            ' -1 is the starting value; if the lookup does not replace it, the
                            ' leave type's YearlyLimit becomes the base.
                            If LeaveBalance = -1 Then
                                LeaveBalance = CDbl(objLeaveTypeListView.Item(i).Item("YearlyLimit"))
                            End If
                            Dim ActualBal As Double = LeaveBalance + CDbl(Str.GetValue(k).ToString.Replace("""", ""))
                            Dim EmployeeIdList As New ArrayList
                            ' The update call takes lists, but each call here carries exactly one
                            ' employee and one leave type.
                            EmployeeIdList.Add(objemployee.Id)
                            Dim leaveTypeIdList As New ArrayList

                            leaveTypeIdList.Add(objLeaveTypeListView.Item(i).Item("LeaveTypeId"))
                            objEmployeeManagement.UpdateActualLeavesByEmployeeIdAndYear(EmployeeIdList, leaveTypeIdList, Me.lblYear.Text, ActualBal, ErrorCode)


                        End If
                    End If
                End If
            Next
        Next
    End Sub
#End Region
#Region "Check Header"
    ''' <summary>
    ''' Validates the header row. Column 0 must be exactly EmployeeId. HeaderLength starts at the
    ''' column count and drops once per recognised name: EmployeeName, CompanyName, DepartmentName
    ''' or a leave type code. Example: "EmployeeId,EmployeeName,CL,XX" with CL a code ends at 4-3=1,
    ''' so it is rejected. HeaderList gets the recognised names in file order.
    ''' </summary>
    Public Sub CheckHeader(ByVal Str() As String, ByRef HeaderList() As String, ByRef strError As String)

        Dim HeaderLength As Integer = Str.Length
        Dim i As Integer = 0
        Dim Header As String = ""
        While i < Str.Length
            If i = 0 Then
                If (Str(i).ToString = "EmployeeId") Then
                    Header = Header + Str(i).ToString + ","
                    HeaderLength = HeaderLength - 1
                Else
                    strError = "File Header does not Valid."
                    Return
                End If

            End If
            If (Str(i).ToString = "EmployeeName") Then
                HeaderLength = HeaderLength - 1
                Header = Header + Str(i).ToString + ","
            End If
            If (Str(i).ToString = "CompanyName") Then
                Header = Header + Str(i).ToString + ","
                HeaderLength = HeaderLength - 1
            End If
            If (Str(i).ToString = "DepartmentName") Then
                Header = Header + Str(i).ToString + ","
                HeaderLength = HeaderLength - 1
            End If
            For k As Integer = 0 To objLeaveTypeListView.Count - 1
                If Str(i).ToString = objLeaveTypeListView.Item(k).Item("LeaveTypeCode") Then
                    Header = Header + Str(i).ToString + ","
                    HeaderLength = HeaderLength - 1
                End If
            Next

            i = i + 1
        End While
        ' At least "EmployeeId," is present once the first column has passed, so LastIndexOf
        ' always finds the trailing comma to drop.
        Header = Header.Remove(Header.LastIndexOf(","))
        HeaderList = Header.Split(",")

        If HeaderLength = 0 Then
        Else
            strError = "File Header does not Valid."
            Return
        End If
    End Sub
#End Region
#Region "Show Message "

    Public Sub ShowMessage(ByVal Msg As String)
        ' Msg is placed inside a single-quoted JavaScript string and shown as a browser alert when
        ' the page renders.
        Dim strScript As String = "<script language=JavaScript> alert('" + Msg + "'); </script>"
        Page.RegisterStartupScript("regJSval", strScript)
    End Sub
#End Region
#Region "btnOK_Click"
    ''' <summary>
    ''' Loads the leave types, saves the upload into App_Docs under its own name, and reads all its
    ''' lines. The first line goes through CheckHeader and every later line through
    ''' GetEmployeeLeaveBalancevalueFromCSVFile.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim i As Integer = 0
        If fileUpload.HasFile Then
            Try
                ErrorCode = 0


                Dim ds As New DataSet
                objMasters.GetLeaveTypes(ds)
                objLeaveTypeListView = New DataView
                objLeaveTypeListView = ds.Tables(0).DefaultView

                Dim dsEmployee As New DataSet
                Dim objemployee As New Employee

                Dim Count As Integer = 0
                Dim employeeBulkUpload As String = ""
                Dim newfilename As String
                Dim Filepath As String = Server.MapPath("App_Docs")
                If Not Directory.Exists(Filepath) Then
                    Directory.CreateDirectory(Filepath)
                End If
                Dim name1() As String
                Dim Filename As String = ""
                name1 = fileUpload.PostedFile.FileName.ToString().Split("\")
                ' Splitting on backslash and then GetFileName keeps only the last segment, whether
                ' the client sent a bare name or a full path.
                Filename = Path.GetFileName(name1(name1.Length - 1))
                newfilename = Filepath & "\" & Filename
                ' Rejects an empty name, any extension other than .csv (case-insensitive), and any
                ' name whose full path does not resolve directly inside App_Docs.
                If Filename = "" OrElse Not String.Equals(Path.GetExtension(Filename), ".csv", StringComparison.OrdinalIgnoreCase) OrElse Not String.Equals(Path.GetDirectoryName(Path.GetFullPath(newfilename)), Path.GetFullPath(Filepath).TrimEnd(Path.DirectorySeparatorChar), StringComparison.OrdinalIgnoreCase) Then
                    ltlMessage.Text = "Please check file format." & "<br /><br />"
                    Return
                End If
                Dim fi As New FileInfo(newfilename)
                ' A file with the same name is deleted first, so each upload replaces the earlier
                ' copy.
                If fi.Exists Then
                    fi.Delete()
                End If

                fileUpload.PostedFile.SaveAs(newfilename)
                Dim date1 As String = ""
                date1 = (CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)

                Dim CSVdatastore() As String = System.IO.File.ReadAllLines(newfilename)
                Dim CSVLength As Integer = CSVdatastore.Length - 1
                Dim ColumnHeader() As String

                Dim Message As String = ""
                Dim TotalEmployees As Integer = 0

                For Each line As String In CSVdatastore
                    objemployee = New Employee
                    Dim oneLine() As String
                    oneLine = line.Split(",")
                    If Count = 0 Then
                        Message = ""
                        CheckHeader(oneLine, ColumnHeader, Message)
                        ' A header error stops the upload before any balance is changed.
                        If Not Message = "" Then
                            ShowMessage(Message)
                            Return
                        End If
                    Else
                        Message = ""
                        If (Trim(line) = "") Then
                        Else
                            If (oneLine(0) = "") Then
                            Else
                                GetEmployeeLeaveBalancevalueFromCSVFile(oneLine, ColumnHeader, objemployee, Message)
                                If Not Message = "" Then
                                    ' An error on one row is shown, but the loop goes on with the
                                    ' next row. Only rows without a message add to TotalEmployees.
                                    ShowMessage(Message)
                                Else
                                    TotalEmployees = TotalEmployees + 1
                                End If
                            End If
                        End If
                    End If
                    Count = Count + 1
                Next
                ' Message is reset for every row, so it reflects only the last data line
                ' processed.
                If Message = "" Then
                    ShowMessage("Total " & TotalEmployees & "employees Leave balance Imported Successfully")
                Else
                    ShowMessage(Message)

                End If





            Catch exp As Exception
                ' Any exception, such as a cell CDbl cannot parse, is reported as a format problem
                ' followed by the exception text.
                ltlMessage.Text = "Please check file format." & "<br /><br />"
                ltlMessage.Text = ltlMessage.Text & exp.Message & "<br /><br />"
            End Try
        Else
            ltlMessage.Text = "Please select a file."

        End If
    End Sub

    ''' <summary>
    ''' Two-argument overload: joins the columns with commas and requires an exact, case- and
    ''' order-sensitive match with EmployeeId followed by 1 to 31. Extra spaces, quotes or columns
    ''' fail the match.
    ''' </summary>
    Public Sub CheckHeader(ByVal Str() As String, ByRef Message As String)
        Dim Header As String = "EmployeeId,1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20,21,22,23,24,25,26,27,28,29,30,31"
        Dim i As Integer = 0
        Dim NewHeader As String = ""
        While i < Str.Length
            NewHeader = NewHeader + Str(i).ToString + ","
            i = i + 1
        End While
        NewHeader = NewHeader.Remove(NewHeader.LastIndexOf(","))
        If (Header.Equals(NewHeader)) Then
        Else
            Message = "File Header does not match.Please check the File Format."
        End If
    End Sub

#End Region

    Protected Sub lnk_FileFormat_Click(sender As Object, e As EventArgs) Handles lnk_FileFormat.Click
        Dim path As String = ""
        ' The template is read from the application's base directory.
        path = AppDomain.CurrentDomain.BaseDirectory + "\ImportLeaveBalanceFormat.csv"
        Dim FileName As FileInfo = New FileInfo(path)
        If FileName.Exists Then
            Response.Clear()
            Response.AddHeader("Content-Disposition", "attachment; filename=" & FileName.Name)
            Response.AddHeader("Content-Length", FileName.Length.ToString())
            Response.ContentType = "application/octet-stream"
            Response.WriteFile(FileName.FullName)
            ' Response.End stops the request once the file is written, so nothing else is
            ' rendered.
            Response.End()


        Else
            Response.Write("This file does not exist.")
        End If

    End Sub

    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' Returns to LeaveSummary.aspx.
        Response.Redirect("LeaveSummary.aspx")
    End Sub

End Class
