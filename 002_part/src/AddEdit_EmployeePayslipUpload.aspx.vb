Imports System.IO
Imports FenreNorWebSDK
Imports System.Data
Imports System.Web

Partial Public Class AddEdit_EmployeePayslipUpload
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The month and year lists are filled only on the first load, so the user's choices survive
    ''' the postback caused by the upload or download buttons.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            LoadDropDownList()
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order (name, file present, .pdf extension) and stop at the first failure,
    ''' leaving that failure's message in ltlMessage.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objEmployeeManagement As New FenreNorLibrary.EmployeeManagement
        Dim booValidate As Boolean = False
        Dim dtPayslipDate As DateTime

        ' The message is cleared first so that text from an earlier postback does not stay on the
        ' page.
        ltlMessage.Text = ""
        If txtPayslipName.Text = "" Then
            ltlMessage.Text = "File Name is mandatory"
            Exit Sub
        End If

        If Not fileUpload.HasFile Then
            ltlMessage.Text = "Please select a File."
            Exit Sub
        End If

        ' ValidateFile reports its result through the ByRef argument, which starts as False here.
        ValidateFile(booValidate)

        If Not booValidate Then
            ltlMessage.Text = "Select only .pdf files"
            Exit Sub
        End If

        ' This builds the first day of the chosen month from the two lists: a year value Y with
        ' month 3 gives "Y-3-1". If conversion fails, the date falls back to 1900-01-01.
        Try
            dtPayslipDate = CDate(drpPayslipYear.SelectedValue & "-" & drpPayslipMonth.SelectedValue & "-1")
        Catch ex As Exception
            dtPayslipDate = CDate("1900-01-01")
        End Try

        Try
            ' Single quotes are stripped and "#" is replaced in the name and description. A
            ' missing EmployeeId makes ToString throw, and that exception, like any other from the
            ' upload, ends in the generic error message.
            objEmployeeManagement.UploadEmployeePayslip(txtPayslipName.Text.Replace("'", "").Replace("#", "@123456"), fileUpload.FileName, dtPayslipDate, fileUpload.FileBytes, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), CInt(Request.QueryString("EmployeeId").ToString), CInt(Session("SystemUserId")))
            ltlMessage.Text = "Payslip uploaded."
        Catch ex As Exception
            ltlMessage.Text = "Error while uploading."
        End Try
    End Sub

    ''' <summary>
    ''' The month list shows the long month name and uses the month number as its value.
    ''' </summary>
    Public Sub LoadDropDownList()

        Dim objMasters As New FenreNorLibrary.Masters
        Dim objUtilities As New Utilities
        Dim dtMonths As New DataTable
        Dim dtYears As New DataTable

        objUtilities.GetMonthList(dtMonths)
        drpPayslipMonth.DataSource = dtMonths
        drpPayslipMonth.DataTextField = "MonthLong"
        drpPayslipMonth.DataValueField = "Month"
        drpPayslipMonth.DataBind()

        ' The current month is selected after DataBind so that the item with that month number
        ' already exists.
        drpPayslipMonth.SelectedValue = CInt(Now.Month)

        ' The year list is requested with a start of 20 years before the current year and a count
        ' of 41, and index 20 is then chosen as the default selection.
        objUtilities.GetYearList(dtYears, (Now.Year - 20), 41)
        drpPayslipYear.DataSource = dtYears
        drpPayslipYear.DataValueField = "Year"
        drpPayslipYear.DataTextField = "Year"
        drpPayslipYear.SelectedIndex = 20
        drpPayslipYear.DataBind()

    End Sub

    ''' <summary>
    ''' The posted file's extension is compared case-insensitively with each allowed type after a
    ''' leading dot is added. For example, "slip.PDF" gives ".PDF", which matches ".pdf". A name
    ''' with no extension gives an empty extension and fails.
    ''' </summary>
    Public Sub ValidateFile(ByRef booRes As Boolean)
        Dim ValidFileTypes() As String = {"pdf"}
        Dim strFileName As String
        Dim booMatch As Boolean = False

        strFileName = Path.GetExtension(fileUpload.PostedFile.FileName)

        For intCount As Integer = 0 To ValidFileTypes.Length - 1
            If String.Equals(strFileName, "." + ValidFileTypes(intCount), StringComparison.OrdinalIgnoreCase) Then
                booMatch = True
                Exit For
            End If
        Next

        If booMatch = False Then
            booRes = False
        Else
            booRes = True
        End If

    End Sub

    Protected Sub btnDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDownload.Click
        ltlMessage.Text = ""
        Dim objESSEmployee As New FenreNorLibrary.EssEmployee
        Dim objEssManagement As New FenreNorLibrary.EssManagement
        Dim objEmployeeManagement As New FenreNorLibrary.EmployeeManagement
        Dim dstAchiever As New DataSet
        Dim dtPayslipDate As DateTime = CDate("1900-01-01")

        ' The payslip is looked up by the first day of the selected month, together with the
        ' EmployeeId from the query string.
        dtPayslipDate = CDate(drpPayslipYear.SelectedValue & "-" & drpPayslipMonth.SelectedValue & "-01")
        objEmployeeManagement.GetEmployeePayslip(dstAchiever, dtPayslipDate, CInt(Request.QueryString("EmployeeId").ToString))
        If dstAchiever.Tables(0).Rows.Count > 0 Then
            ' Only the first returned row is used, and its stored name and bytes become the
            ' download.
            Dim strFileName As String = dstAchiever.Tables(0).Rows(0)("FileName")
            Dim bytDocument As Byte() = DirectCast(dstAchiever.Tables(0).Rows(0)("DocumentImage"), Byte())

            Dim cntxt As HttpContext = HttpContext.Current

            ' Buffered page output and headers are cleared so the response carries only the file
            ' bytes.
            cntxt.Response.Clear()
            cntxt.Response.ClearHeaders()
            cntxt.Response.ClearContent()

            cntxt.Response.ContentType = "application/octet-stream"
            cntxt.Response.AppendHeader("content-length", bytDocument.Length.ToString)
            ' Double quotes are removed from the stored name so that it cannot end the quoted
            ' filename value early.
            cntxt.Response.AppendHeader("content-disposition", Convert.ToString("attachment; filename=""") & strFileName.Replace("""", "") & """")
            cntxt.Response.BinaryWrite(bytDocument)
            cntxt.Response.Flush()
            ' SuppressContent and CompleteRequest stop the page's own markup from being written
            ' after the file bytes.
            cntxt.Response.SuppressContent = True
            cntxt.ApplicationInstance.CompleteRequest()
        Else
            ' This message is shown when the query returns no rows for that month.
            ltlMessage.Text = "Payslip not found."
        End If

    End Sub


End Class
