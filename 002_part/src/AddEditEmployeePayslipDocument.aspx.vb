Imports FenreNorLibrary
Imports System.Web


Partial Class AddEdit_employee_AddEditEmployeePayslipDocument
    Inherits System.Web.UI.Page

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' The raw EmployeeId query value is passed back to the list page.
        Response.Redirect("EmployeePayslipDocuments.aspx?EmployeeId=" + Request.QueryString("EmployeeId"))
    End Sub

    ''' <summary>
    ''' The first load picks the mode that btnOK_Click relies on later. No Code means Add with
    ''' document id 0. A nonzero Code with no Command means Save, and a nonzero Code with a Command
    ''' means Delete. The two labels carry both ids across postbacks.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            btnOK.Text = "Add"
            lblEmployeeId.Text = Server.HtmlEncode(Request.QueryString("EmployeeId"))
            ' A document id of 0 marks a new upload, and btnOK_Click and btnDownload_Click both
            ' test for it.
            lblEmployeeDocumentId.Text = 0
            ' The lists must be bound before a stored month and year can be selected in them.
            LoadDropDownList()
            Dim objEmployee As New EmployeeManagement
            Dim dsEmployeeDocument As New DataSet
            Dim intEmployeeDocumentId As Integer
            intEmployeeDocumentId = 0
            ' A non-numeric Code falls back to 0. In that case neither visibility branch below
            ' runs, so the upload and download controls keep their markup defaults.
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    intEmployeeDocumentId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    intEmployeeDocumentId = 0
                End Try
                lblEmployeeDocumentId.Text = intEmployeeDocumentId
                If intEmployeeDocumentId <> 0 Then
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    objEmployee.GetEmployeePayslipDocumentDetails(dsEmployeeDocument, intEmployeeDocumentId)
                    ' When the document is missing, both OK and download are shut off, so neither
                    ' handler can reach the missing row.
                    If (dsEmployeeDocument.Tables(0).Rows.Count = 0) Then
                        ltlMessage.Text = "Document not found."
                        btnOK.Enabled = False
                        btnDownload.Visible = False
                        Exit Sub
                    End If

                    ' Both branches assign the month number, for example 3 for March, which must
                    ' equal a Month value bound in LoadDropDownList.
                    If CDate(dsEmployeeDocument.Tables(0).Rows(0).Item("DocumentDate")).Month.ToString.Length = 1 Then
                        drpPayslipMonth.SelectedValue = CDate(dsEmployeeDocument.Tables(0).Rows(0).Item("DocumentDate")).Month
                    Else
                        drpPayslipMonth.SelectedValue = CDate(dsEmployeeDocument.Tables(0).Rows(0).Item("DocumentDate")).Month
                    End If

                    ' Assigning a SelectedValue that is not in the list throws, so the stored year
                    ' must be one that GetYearList produced.
                    drpPayslipYear.SelectedValue = CDate(dsEmployeeDocument.Tables(0).Rows(0).Item("DocumentDate")).Year
                    txtDocumentName.Text = dsEmployeeDocument.Tables(0).Rows(0).Item("DocumentName")
                    txtDescription.Text = dsEmployeeDocument.Tables(0).Rows(0).Item("Description")
                    ' An existing document's file cannot be replaced here. The file name box and
                    ' the download button take the place of the upload control.
                    docFileUpload.Visible = False
                    txtFileName.Visible = True
                    btnDownload.Visible = True
                End If
            Else
                docFileUpload.Visible = True
                txtFileName.Visible = False
                btnDownload.Visible = False
            End If
        End If
    End Sub
    Public Sub LoadDropDownList()
        Dim objMasters As New Masters
        Dim objUtilities As New Utilities

        Dim dtMonth As New DataTable
        objUtilities.GetMonthList(dtMonth)
        drpPayslipMonth.DataSource = dtMonth
        drpPayslipMonth.DataTextField = "MonthLong"
        drpPayslipMonth.DataValueField = "Month"
        drpPayslipMonth.DataBind()
        ' The current month is the default, which the Add mode keeps.
        drpPayslipMonth.SelectedValue = DateTime.Now.Month

        Dim dtYear As New DataTable
        objUtilities.GetYearList(dtYear, DateTime.Now.Year - 20, 41)
        drpPayslipYear.DataSource = dtYear
        drpPayslipYear.DataValueField = "Year"
        drpPayslipYear.DataTextField = "Year"
        drpPayslipYear.SelectedIndex = 20
        drpPayslipYear.DataBind()
    End Sub

    ''' <summary>
    ''' The action is chosen from the document id label and the button text set on first load. An id
    ''' of 0 uploads a new file, "Save" updates an existing one, and any other text deletes.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim objEmployee As New EmployeeManagement
        Dim dsEmployeeDocument As New DataSet
        Dim strFileName As String
        Dim dtDocumentDate As DateTime
        Dim OutValue, intEmployeeDocumentId, intEmployeeId As Integer
        Dim dbImage As Byte()

        If txtDocumentName.Text = "" Then
            ltlMessage.Text = "File Name is mandatory."
            Exit Sub
        End If
        Try
            ' The date is always built as the first of the chosen month. For example, year 2023
            ' and month 3 give "2023-3-1". If that string cannot be parsed, 1900-01-01 is used
            ' instead.
            dtDocumentDate = CDate(drpPayslipYear.SelectedValue & "-" & drpPayslipMonth.SelectedValue & "-1")
        Catch ex As Exception
            dtDocumentDate = CDate("1900-01-01")
        End Try

        OutValue = 0
        intEmployeeDocumentId = CInt(lblEmployeeDocumentId.Text)
        intEmployeeId = CInt(lblEmployeeId.Text)
        If intEmployeeDocumentId <> 0 Then
            If btnOK.Text.ToLower = "save" Then
                ' The upload control is hidden in Save mode, so the stored file name and bytes are
                ' read back and resubmitted unchanged. Only the name, description and date are
                ' edited.
                objEmployee.GetEmployeePayslipDocumentDetails(dsEmployeeDocument, intEmployeeDocumentId)
                strFileName = CStr(dsEmployeeDocument.Tables(0).Rows(0).Item("FileName"))
                dbImage = dsEmployeeDocument.Tables(0).Rows(0).Item("DocumentImage")
                ' Apostrophes are stripped and each "#" becomes "@123456" in both name and
                ' description. An OutValue of 1 is shown to the user as a duplicate payslip for
                ' that month and year.
                objEmployee.AddEditEmployeePayslipDocument(txtDocumentName.Text.Replace("'", "").Replace("#", "@123456"), strFileName, dtDocumentDate, dbImage, (txtDescription.Text).Replace("'", "").Replace("#", "@123456"), intEmployeeId, intEmployeeDocumentId, CInt(Session("SystemUserId")), OutValue)
                If OutValue = 1 Then
                    ltlMessage.Text = "Payslip already exists for selected month and year."
                Else
                    ltlMessage.Text = "Document details saved successfully."
                    btnOK.Enabled = False
                End If
            Else
                objEmployee.DeleteEmployeePayslipDocument(intEmployeeDocumentId, CInt(Session("SystemUserId")))
                ltlMessage.Text = "Document Deleted successfully."
                btnOK.Enabled = False
                btnDownload.Enabled = False
            End If
        Else
            ' A new document cannot be saved without a chosen file.
            If Not docFileUpload.HasFile Then
                ltlMessage.Text = "Please select a File."
                Exit Sub
            End If
            OutValue = 0
            ' The document id passed here is 0, so the same AddEdit call handles insertion.
            objEmployee.AddEditEmployeePayslipDocument(txtDocumentName.Text.Replace("'", "").Replace("#", "@123456"), docFileUpload.FileName, dtDocumentDate, docFileUpload.FileBytes, (txtDescription.Text).Replace("'", "").Replace("#", "@123456"), intEmployeeId, intEmployeeDocumentId, CInt(Session("SystemUserId")), OutValue)
            If OutValue = 1 Then
                ltlMessage.Text = "Payslip already exists for selected month and year."
            Else
                ltlMessage.Text = "Document details added successfully."
                btnOK.Enabled = False
            End If
        End If

    End Sub

    Protected Sub btnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Dim objEmployee As New EmployeeManagement
        Dim dsEmployeeDocument As New DataSet
        Dim intEmployeeDocumentId As Integer
        Dim strFileName As String
        Dim dbImage As Byte()

        intEmployeeDocumentId = CInt(lblEmployeeDocumentId.Text)
        ' A document id of 0 means nothing is stored yet to download.
        If intEmployeeDocumentId = 0 Then
            Exit Sub
        End If
        objEmployee.GetEmployeePayslipDocumentDetails(dsEmployeeDocument, intEmployeeDocumentId)
        strFileName = CStr(dsEmployeeDocument.Tables(0).Rows(0).Item("FileName"))
        dbImage = dsEmployeeDocument.Tables(0).Rows(0).Item("DocumentImage")

        Dim objContext As System.Web.HttpContext = System.Web.HttpContext.Current

        ' The buffered output is cleared so that only the file bytes reach the client.
        objContext.Response.Clear()
        objContext.Response.ClearHeaders()
        objContext.Response.ClearContent()
        objContext.Response.AppendHeader("content-length", dbImage.Length.ToString)
        ' Double quotes are removed from the file name so they cannot end the quoted filename
        ' value early.
        objContext.Response.AppendHeader("content-disposition", "attachment; filename=""" + strFileName.Replace("""", "") + """")
        objContext.Response.BinaryWrite(dbImage)
        objContext.Response.Flush()
        ' Once the flush is done, SuppressContent and CompleteRequest keep the rest of the page
        ' from rendering its markup after the file bytes.
        objContext.Response.SuppressContent = True
        objContext.ApplicationInstance.CompleteRequest()
    End Sub

    Protected Sub txtFileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileName.TextChanged

    End Sub

    Protected Sub drpPayslipMonth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpPayslipMonth.SelectedIndexChanged

    End Sub
End Class
