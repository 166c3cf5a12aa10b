' Exports one month of employee shift codes as a tab-separated spreadsheet download. The OK
' handler reads company, department, year and month from the query string. It fetches shift rows
' up to the month's last day and pivots them into one row per employee, with a column for each day
' from 1 to 31. The result is written straight to the response under the user-supplied file name.
Imports System.Data
Imports FenreNorLibrary.EmployeeManagement
Imports FenreNorLibrary.AttendanceManagement
Imports FenreNorLibrary.Utilities

Public Partial Class ExportEmployeesShift
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim ColumnCollectionCaptionName As String = "EmployeeId,1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20,21,22,23,24,25,26,27,28,29,30,31"
        Dim CompanyId As Integer = 0
        Dim DepartmentId As Integer = 0
        ' A missing or non-numeric CompanyId or DepartmentId leaves the value at 0 rather than
        ' failing.
        Try
            CompanyId = CInt(Request.QueryString("CompanyId").ToString())
        Catch ex As Exception
        End Try
        Try
            DepartmentId = CInt(Request.QueryString("DepartmentId").ToString())
        Catch ex As Exception
        End Try
        Dim strMonthYear As Date = New Date
        Dim dateMonthEndDate As Date = New Date
        ' Year and Month must form a valid date, because this conversion sits outside any Try.
        strMonthYear = CType(Request.QueryString("Year") & "-" & Request.QueryString("Month") & "-01", Date)
        dateMonthEndDate = LastDayOfMonth(strMonthYear)
        If txtFileName.Text.Trim() = "" Then
            ltlMessage.Text = "Please mention file name."
            Exit Sub
        End If
        ' This is a substring match anywhere in the name, so any name containing xls passes.
        If Not txtFileName.Text.Contains("xls") Then
            ltlMessage.Text = "file format should be excel only."
            Exit Sub
        End If

        Dim objEmp As FenreNorLibrary.EmployeeManagement = New FenreNorLibrary.EmployeeManagement
        Dim ds As New DataSet()
        Dim datSearchDate As New Date(CInt(Request.QueryString("Year")), CInt(Request.QueryString("Month")), CInt(1), 0, 0, 0)
        ' Below, the first table is read through its EmployeeId1, AttendanceDate and ShiftCode
        ' columns.
        objEmp.GetEmployeeShiftToExport(ds, dateMonthEndDate, CompanyId, DepartmentId)
        Dim dtResult As DataTable = New DataTable
        dtResult.Columns.Add("EmployeeId", GetType(String))
        dtResult.Columns.Add("1", GetType(String))
        dtResult.Columns.Add("2", GetType(String))
        dtResult.Columns.Add("3", GetType(String))
        dtResult.Columns.Add("4", GetType(String))
        dtResult.Columns.Add("5", GetType(String))
        dtResult.Columns.Add("6", GetType(String))
        dtResult.Columns.Add("7", GetType(String))
        dtResult.Columns.Add("8", GetType(String))
        dtResult.Columns.Add("9", GetType(String))
        dtResult.Columns.Add("10", GetType(String))
        dtResult.Columns.Add("11", GetType(String))
        dtResult.Columns.Add("12", GetType(String))
        dtResult.Columns.Add("13", GetType(String))
        dtResult.Columns.Add("14", GetType(String))
        dtResult.Columns.Add("15", GetType(String))
        dtResult.Columns.Add("16", GetType(String))
        dtResult.Columns.Add("17", GetType(String))
        dtResult.Columns.Add("18", GetType(String))
        dtResult.Columns.Add("19", GetType(String))
        dtResult.Columns.Add("20", GetType(String))
        dtResult.Columns.Add("21", GetType(String))
        dtResult.Columns.Add("22", GetType(String))
        dtResult.Columns.Add("23", GetType(String))
        dtResult.Columns.Add("24", GetType(String))
        dtResult.Columns.Add("25", GetType(String))
        dtResult.Columns.Add("26", GetType(String))
        dtResult.Columns.Add("27", GetType(String))
        dtResult.Columns.Add("28", GetType(String))
        dtResult.Columns.Add("29", GetType(String))
        dtResult.Columns.Add("30", GetType(String))
        dtResult.Columns.Add("31", GetType(String))
        Dim dv As DataView = New DataView(ds.Tables(0))
        ' Gives the distinct employee ids in first-seen order. The rows of dtResult are added in
        ' the same order, so Rows(i) below refers to this employee.
        Dim dt As DataTable = dv.ToTable(True, "EmployeeId1")
        For i As Integer = 0 To dt.Rows.Count - 1 Step 1
            dtResult.Rows.Add(New Object() {dt.Rows(i).Item("EmployeeId1").ToString(), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""})
            For k As Integer = 1 To 31 Step 1
                Try
                    ' Past the month's end the string is not a valid date, so the conversion
                    ' throws. In a 30-day month, k = 31 fails; since 31 > 30, the filtered Catch
                    ' swallows it and the cell stays empty. Any other failure stops the export
                    ' with a message.
                    Dim datCurrentDate As Date = CType(Request.QueryString("Year") & "-" & Request.QueryString("Month") & "-" & CStr(k), Date)
                    ' Quotes in the id are doubled to keep the filter expression valid. Invariant
                    ' MM/dd/yyyy matches how DataView filters read #...# date literals. Only the
                    ' first match's ShiftCode is used.
                    Dim dv2 As New DataView(ds.Tables(0), "EmployeeId1='" & dt.Rows(i).Item("EmployeeId1").ToString().Replace("'", "''") & "' and AttendanceDate = #" & datCurrentDate.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#", "", DataViewRowState.CurrentRows)
                    If dv2.Count > 0 Then
                        dtResult.Rows(i).Item(k) = dv2(0).Item("ShiftCode")
                    End If
                Catch ex As Exception When k > dateMonthEndDate.Day
                Catch ex As Exception
                    ltlMessage.Text = "Shift details could not be exported."
                    Exit Sub
                End Try
            Next

        Next

        Response.ClearContent()
        Response.Buffer = True

        ' The file content is tab-separated text under an Excel content type.
        Response.AddHeader("content-disposition", String.Format("attachment; filename={0}", txtFileName.Text))
        Response.ContentType = "application/excel"

        Dim myDataTable As DataTable = dtResult
        Dim sep As String = ""
        For Each dc As DataColumn In myDataTable.Columns
            Response.Write(sep & dc.ColumnName)
            sep = vbTab
        Next
        Response.Write(vbLf)
        For Each dr As DataRow In myDataTable.Rows
            sep = ""
            For j As Integer = 0 To myDataTable.Columns.Count - 1
                ' Carriage returns and line feeds become spaces so a value cannot split a row.
                ' "\n" and "\r" are literal two-character text in Visual Basic, not control
                ' characters.
                Response.Write(sep & Convert.ToString(dr(j)).TrimEnd(CType("\\", Char())).Replace(ControlChars.Cr, " ").Replace(vbCrLf, " ").Replace("\n", "").Replace("\r", "").Replace(ControlChars.Cr, " ").Replace(vbLf, " "))
                sep = vbTab
            Next
            Response.Write(vbLf)
        Next

        ' Ends the response so no page markup is appended to the file.
        Response.End()
    End Sub

    Function LastDayOfMonth(ByVal aDate As Date) As Date
        ' DaysInMonth supplies the last day number, for example 30 for April.
        Return New Date(aDate.Year, aDate.Month, Date.DaysInMonth(aDate.Year, aDate.Month))

    End Function

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Response.Redirect("ShiftScheduling.aspx")
    End Sub
End Class
