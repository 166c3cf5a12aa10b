Imports System.IO
Imports FenreNorLibrary

Imports System.Data

Partial Class AddEdit_employee_AddEditEmployeeDocument
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns to the document list for the same employee by passing the incoming EmployeeId query
    ''' value straight through.
    ''' </summary>
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Response.Redirect("EmployeeDocuments.aspx?EmployeeId=" + Request.QueryString("EmployeeId"))
    End Sub

    ''' <summary>
    ''' Setup runs only on the first request. On postbacks the controls keep their state, so the
    ''' button text and ids set here are still there for the click handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then

            btnOK.Text = "Add"
            lblEmployeeId.Text = Server.HtmlEncode(Request.QueryString("EmployeeId"))
            ' This label carries the document id across postbacks. Zero means a new document, and
            ' the OK and download handlers read it back with CInt.
            lblEmployeeDocumentId.Text = 0

            Dim empManagement As New EmployeeManagement
            Dim dtsEmployeeDocument As New DataSet
            Dim intId As Integer = 0

            If (Request.QueryString("Code") IsNot Nothing) Then
                Try
                    ' The query string converts implicitly to Integer. A value that will not
                    ' convert throws, and the id falls back to 0.
                    intId = Request.QueryString("Code")
                Catch ex As Exception
                    intId = 0
                End Try
                lblEmployeeDocumentId.Text = intId

                If (intId <> 0) Then
                    ' Only the presence of Command matters, not its value. Without it the page is
                    ' in edit mode; with it the page asks to confirm a delete.
                    If (Request.QueryString("Command") Is Nothing) Then
                        btnOK.Text = "Save"


                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    empManagement.GetEmployeeDocumentDetails(dtsEmployeeDocument, intId)
                    ' An empty first table means there is no record for this id, so the OK button
                    ' is disabled and neither save nor delete can run.
                    If (dtsEmployeeDocument.Tables(0).Rows.Count = 0) Then
                        ltlMessage.Text = "Document not found."
                        btnOK.Enabled = False
                        btnDownload.Visible = False
                        Exit Sub
                    End If
                    calDocumentDate.SelectedDate = CDate(dtsEmployeeDocument.Tables(0).Rows(0)("DocumentDate"))
                    txtDocumentName.Text = dtsEmployeeDocument.Tables(0).Rows(0)("DocumentName")

                    txtDescription.Text = dtsEmployeeDocument.Tables(0).Rows(0)("Description")

                    ' An existing document cannot get a new file here. The upload box is hidden,
                    ' and the file name box and download button are shown instead.
                    docFileUpload.Visible = False
                    txtFileName.Visible = True
                    btnDownload.Visible = True

                    ' A year of 1900 marks "no date", because the OK handler stores 1900-01-01
                    ' when the date text will not parse. Such a date clears the calendar instead
                    ' of being shown.
                    If (calDocumentDate.SelectedDate.Year <> CDate("1900-01-01").Year) Then
                        calDocumentDate.DateFirstMonth = calDocumentDate.SelectedDate
                    Else
                        calDocumentDate.SelectedDate = Nothing
                    End If

                    If (txtDocumentDate.Text = "1900-01-01") Then txtDocumentDate.Text = ""
                End If
            Else
                docFileUpload.Visible = True
                txtFileName.Visible = False
                btnDownload.Visible = False
            End If


        End If
    End Sub


    ''' <summary>
    ''' The action depends on the stored id and the button text. Id 0 adds a new document from the
    ''' upload; otherwise "Save" updates and any other text deletes.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim empManagement As New EmployeeManagement
        Dim dtsEmployeeDocument As New DataSet


        If (txtDocumentName.Text = "") Then
            ltlMessage.Text = "Document Name is mandatory."

        Else
            ' An empty or unparsable date is saved as 1900-01-01, which Page_Load later treats as
            ' no date.
            Dim dtDocumentDate As Date
            Try
                dtDocumentDate = CDate(txtDocumentDate.Text)
            Catch ex As Exception
                dtDocumentDate = CDate("1900-01-01")
                calDocumentDate.SelectedDate = Nothing
            End Try

            Dim newFileName As String
            Dim byteContent() As Byte
            Dim intResult As Integer = 0

            Dim intId As Integer = CInt(lblEmployeeDocumentId.Text)
            Dim intEmployeeId As Integer = CInt(lblEmployeeId.Text)
            If (intId <> 0) Then
                If (btnOK.Text.ToLower = "save") Then
                    ' The upload control is hidden in edit mode, so the stored file name and bytes
                    ' are reloaded and written back unchanged with the edited fields.
                    empManagement.GetEmployeeDocumentDetails(dtsEmployeeDocument, intId)
                    newFileName = dtsEmployeeDocument.Tables(0).Rows(0)("FileName")
                    byteContent = dtsEmployeeDocument.Tables(0).Rows(0)("DocumentImage")

                    ' Apostrophes are dropped and each # becomes @123456. For example, A#1's is
                    ' sent as A@1234561s.
                    empManagement.AddEditEmployeeDocument(txtDocumentName.Text.Replace("'", "").Replace("#", "@123456"), newFileName, dtDocumentDate, byteContent, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), intEmployeeId, intId, Session("SystemUserId"))

                    ltlMessage.Text = "Document details saved successfully."
                    ' Disabling the button stops the same action from being submitted again from
                    ' this page.
                    btnOK.Enabled = False
                Else
                    empManagement.DeleteEmployeeDocument(intId, Session("SystemUserId"))

                    ltlMessage.Text = "Document Deleted successfully."
                    btnOK.Enabled = False
                    btnDownload.Enabled = False
                End If
            Else
                If Not docFileUpload.HasFile Then
                    ltlMessage.Text = "Please select a File."
                Else
                    intResult = 0

                    ' intId is 0 here, so the same call used for saves gets a zero id for the new
                    ' record.
                    empManagement.AddEditEmployeeDocument(txtDocumentName.Text.Replace("'", "").Replace("#", "@123456"), docFileUpload.FileName, dtDocumentDate, docFileUpload.FileBytes, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), intEmployeeId, intId, Session("SystemUserId"))

                    ltlMessage.Text = "Document details added successfully."
                    btnOK.Enabled = False

                End If
            End If

        End If
    End Sub

    Protected Sub btnDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDownload.Click

        Dim empManagement As New EmployeeManagement
        Dim dtsEmployeeDocument As New DataSet

        Dim intId As Integer = CInt(lblEmployeeDocumentId.Text)

        ' With id 0 there is no stored document yet, so the click does nothing.
        If (intId <> 0) Then
            empManagement.GetEmployeeDocumentDetails(dtsEmployeeDocument, intId)
            Dim newFileName As String = dtsEmployeeDocument.Tables(0).Rows(0)("FileName")
            Dim byteContent() As Byte = dtsEmployeeDocument.Tables(0).Rows(0)("DocumentImage")

            Dim currentContext As System.Web.HttpContext = System.Web.HttpContext.Current
            ' Clearing first means only the file bytes reach the client, not buffered page output
            ' or earlier headers.
            currentContext.Response.Clear()
            currentContext.Response.ClearHeaders()
            currentContext.Response.ClearContent()

            currentContext.Response.AppendHeader("content-length", byteContent.Length.ToString())
            currentContext.Response.AppendHeader("content-disposition", "attachment; filename=""" + newFileName + """")
            currentContext.Response.BinaryWrite(byteContent)
            currentContext.Response.Flush()
            ' After the flush, suppressing content and completing the request keep the page markup
            ' from being appended to the file.
            currentContext.Response.SuppressContent = True

            currentContext.ApplicationInstance.CompleteRequest()

        End If

    End Sub

End Class
