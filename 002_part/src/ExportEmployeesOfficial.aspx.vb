' Lets a user download the employees of one company as tab-separated text under an Excel file
' name. On first load the company dropdown is filled with the companies for the session's user,
' with a placeholder at id 0. On OK the chosen id is checked against that same list, employee rows
' are fetched with a fixed column list, and each row is written straight to the response.
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebParts
Imports System.Web.UI.HtmlControls
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports FenreNorLibrary
Imports FenreNorWebSDK

Partial Public Class ExportEmployeesOfficial
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Binding only on the first request keeps the user's selection across the OK postback. The
        ' placeholder row inserted at index 0 has id 0, which btnOK_Click treats as no choice.
        If Not IsPostBack Then
            Dim objMasters As Masters
            Dim resCompanies As DataSet
            Dim rowAll As DataRow

            objMasters = New Masters
            resCompanies = New DataSet()
            objMasters.GetCompanies(resCompanies, CInt(Session.Item("SystemUserId")))
            rowAll = resCompanies.Tables(0).NewRow()
            rowAll("CompanyId") = 0
            rowAll("CompanyName") = "- Select -"
            resCompanies.Tables(0).Rows.InsertAt(rowAll, 0)
            drpCompny.DataSource = resCompanies
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataBind()
        End If
    End Sub


    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim selectFields As String
        Dim intCompnayId As Integer
        Dim objEmps As EmployeeManagement
        Dim resEmployees As DataSet
        Dim intTotalRows As Integer
        Dim dt As DataTable

        ' These are the columns passed to the export query, and the aliases such as OfficialEmail
        ' and AccessPassword become the header names in the first line of the file.
        selectFields = "EmployeeId,EmployeeName,EmployeeSex,BloodGroup," & _
                       "DepartmentName,EmployeeStatus,Designation," & _
                       "Shift,EmploymentType,AttendanceRule,DOJ,DOC,DOR,EMail as OfficialEmail," & _
                       "FacilityCode as CardFacilityCode,CardNumber,Password as AccessPassword, OptionalHolidayGroup1, OptionalHolidayGroup2"
        intCompnayId = 0
        ' A non-numeric value or the placeholder's 0 stops here before any query runs.
        If Not Integer.TryParse(drpCompny.SelectedValue, intCompnayId) OrElse intCompnayId = 0 Then
            ltlMessage.Text = "Please select a company"
            Exit Sub
        End If

        ' The posted id is checked against the list fetched again for this user, so an id the
        ' dropdown never offered gets the same message.
        If Not IsCompanyListed(intCompnayId) Then
            ltlMessage.Text = "Please select a company"
            Exit Sub
        End If

        ' Any name containing xls, such as staff.xls or staff.xlsx, passes this check, and it is
        ' then used as the download file name.
        If Not txtFileName.Text.Contains("xls") Then
            ltlMessage.Text = "file format should be excel only."
            Exit Sub
        End If

        If txtFileName.Text.Trim() = "" Then
            ltlMessage.Text = "Please mention file name."
            Exit Sub
        End If

        objEmps = New EmployeeManagement()
        resEmployees = New DataSet()
        ' Only the first table of resEmployees is written out below.
        objEmps.ExportEmployeesToExcel(intCompnayId, 0, selectFields, resEmployees, intTotalRows)

        ' Clearing and buffering keep the download to just the text written below, which is sent
        ' as an attachment under the entered name.
        Response.ClearContent()
        Response.Buffer = True
        Response.AddHeader("content-disposition", [String].Format("attachment; filename={0}", txtFileName.Text))
        Response.ContentType = "application/excel"

        dt = resEmployees.Tables(0)
        Dim line As String = [String].Empty
        ' line starts empty and becomes a tab after each column, so every name after the first is
        ' prefixed with a tab, as in EmployeeId, tab, EmployeeName.
        For Each column As DataColumn In dt.Columns
            line = line & column.ColumnName
            Response.Write(line)
            line = "" & vbTab
        Next

        Response.Write(vbLf)
        For Each dr As DataRow In dt.Rows
            line = ""
            For i As Integer = 0 To dt.Columns.Count - 1
                ' Date columns are written as yyyy-MM-dd, such as 2021-03-05. A null date writes
                ' only the separator, so the columns stay aligned.
                If dt.Columns(i).DataType.Name.ToLower() = "datetime" Then
                    If IsDBNull(dr(i)) Then
                        Response.Write(line)
                    Else
                        Response.Write(line & CDate(Convert.ToString(dr(i))).ToString("yyyy-MM-dd"))
                    End If
                Else
                    ' Carriage returns and line feeds inside values become spaces, so a record
                    ' never spills onto a second line.
                    Response.Write(line & Convert.ToString(dr(i)).TrimEnd("\\").Replace(vbCr, " ").Replace(vbCrLf, " ").Replace("\n", "").Replace("\r", "").Replace(vbCr, " ").Replace(vbLf, " "))
                End If
                line = "" & vbTab
            Next
            Response.Write(vbLf)
        Next

        ' Ending the response stops the page's own markup from being appended to the file.
        Response.End()


    End Sub

    ''' <summary>
    ''' Returns True only when companyId matches a non-null CompanyId for the session user. No table
    ''' or no match gives False.
    ''' </summary>
    Private Function IsCompanyListed(ByVal companyId As Integer) As Boolean
        Dim objMasters As New Masters
        Dim resCompanies As New DataSet()
        objMasters.GetCompanies(resCompanies, CInt(Session.Item("SystemUserId")))
        If resCompanies.Tables.Count = 0 Then
            Return False
        End If
        For Each row As DataRow In resCompanies.Tables(0).Rows
            If Not IsDBNull(row("CompanyId")) AndAlso Convert.ToInt32(row("CompanyId")) = companyId Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
