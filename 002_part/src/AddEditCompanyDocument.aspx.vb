Imports System.Web

Public Class AddEdit_AddEditCompanyDocument
    Inherits System.Web.UI.Page

    Protected WithEvents item1 As OboutInc.EasyMenu_Pro.MenuItem
    Protected WithEvents EasymenuTabStrip As OboutInc.EasyMenu_Pro.EasyMenu
    Protected WithEvents lblCompanyDocumentId As System.Web.UI.WebControls.Label
    Protected WithEvents lblCompanyId As System.Web.UI.WebControls.Label
    Protected WithEvents txtDocumentName As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtDocumentDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents calDocumentDate As OboutInc.Calendar2.Calendar
    Protected WithEvents docFileUpload As System.Web.UI.WebControls.FileUpload
    Protected WithEvents txtFileName As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnDownload As System.Web.UI.WebControls.Button
    Protected WithEvents txtDescription As System.Web.UI.WebControls.TextBox
    Protected WithEvents ltlMessage As System.Web.UI.WebControls.Literal
    Protected WithEvents btnOK As System.Web.UI.WebControls.Button
    Protected WithEvents btnBack As System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Returns to the document list, passing the CompanyId query value on as Code along with Name,
    ''' both URL-encoded so spaces and ampersands survive the redirect.
    ''' </summary>
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Response.Redirect("CompanyDocuments.aspx?Code=" + HttpUtility.UrlEncode(Request.QueryString("CompanyId")) + "&Name=" + HttpUtility.UrlEncode(Request.QueryString("Name")))
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Setup runs only on the first request. The two labels then carry the company and document
        ' ids across postbacks, and the button handlers read them back with CInt.
        If Not IsPostBack Then
            btnOK.Text = "Add"
            lblCompanyId.Text = HttpUtility.HtmlEncode(Request.QueryString("CompanyId"))
            ' A document id of 0 marks a new document for btnOK_Click and btnDownload_Click.
            lblCompanyDocumentId.Text = 0
            Dim sCompanyName As String = Request.QueryString("Name")
            Dim oMaster As New FenreNorLibrary.Masters
            Dim ds As New DataSet
            Dim _CompanyDocumentId As Integer = 0
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    ' A non-numeric Code such as "abc" leaves the id at 0. In that case none of
                    ' the visibility settings below run, because the add-mode branch only handles
                    ' a missing Code.
                    _CompanyDocumentId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    _CompanyDocumentId = 0
                End Try

                lblCompanyDocumentId.Text = _CompanyDocumentId
                If _CompanyDocumentId <> 0 Then
                    btnOK.Text = "Save"
                    oMaster.GetCompanyDocumentDetails(ds, _CompanyDocumentId)
                    ' When an id has no row, Save and Download are switched off and the method
                    ' stops before any field of the missing row is read.
                    If (ds.Tables(0).Rows.Count = 0) Then
                        ltlMessage.Text = "Document not found."
                        btnOK.Enabled = False
                        btnDownload.Visible = False
                        Exit Sub
                    End If
                    calDocumentDate.SelectedDate = ds.Tables(0).Rows(0)("DocumentDate")
                    txtDocumentName.Text = ds.Tables(0).Rows(0)("DocumentName")
                    txtDescription.Text = ds.Tables(0).Rows(0)("Description")

                    ' An existing document keeps its stored file, so the upload control is hidden
                    ' and the file name box and download button are shown instead.
                    docFileUpload.Visible = False
                    txtFileName.Visible = True
                    btnDownload.Visible = True

                    ' btnOK_Click saves 1900-01-01 whenever the date text does not parse. A 1900
                    ' year is therefore shown as no date by clearing the selection. Otherwise the
                    ' calendar opens on the stored month.
                    If calDocumentDate.SelectedDate.Year <> 1900 Then
                        calDocumentDate.DateFirstMonth = calDocumentDate.SelectedDate
                    Else
                        calDocumentDate.SelectedDate = Date.MinValue
                    End If
                    ' Clears the literal text 1900-01-01 so that date appears as a blank field.
                    If txtDocumentDate.Text = "1900-01-01" Then txtDocumentDate.Text = ""
                End If
            Else
                ' With no Code the page is in add mode, and the document's file has to come from
                ' the upload control.
                docFileUpload.Visible = True
                txtFileName.Visible = False
                btnDownload.Visible = False
            End If

        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim oMaster As New FenreNorLibrary.Masters
        Dim ds As New DataSet
        ' An empty document name stops every path before anything is saved or deleted.
        If txtDocumentName.Text = "" Then
            ltlMessage.Text = "Document Name is mandatory."
        Else
            Dim dt1 As DateTime
            Try
                ' Empty or unparsable date text becomes 1900-01-01; for example "" is stored as
                ' 1900-01-01, which Page_Load later shows as blank.
                dt1 = CDate(txtDocumentDate.Text)
            Catch ex As Exception
                dt1 = CDate("1900-01-01")
                calDocumentDate.SelectedDate = Date.MinValue
            End Try
            Dim iAuditId As Integer = 0
            Dim iCompanyDocumentId As Integer = CInt(lblCompanyDocumentId.Text)
            Dim iCompanyId As Integer = CInt(lblCompanyId.Text)
            If iCompanyDocumentId <> 0 Then
                ' The edit path reloads the stored file name and bytes and passes them back
                ' unchanged, so only the name, date and description change.
                If btnOK.Text.ToLower = "save" Then
                    oMaster.GetCompanyDocumentDetails(ds, iCompanyDocumentId)
                    Dim sFileName As String = ds.Tables(0).Rows(0)("FileName")
                    Dim DocBytes As Byte() = ds.Tables(0).Rows(0)("DocumentImage")


                    ' Apostrophes are removed and each # becomes "@123456" in the name and
                    ' description; for example "A#1's" becomes "A@1234561s".
                    oMaster.AddEditCompanyDocument(txtDocumentName.Text.Replace("'", "").Replace("#", "@123456"), sFileName, dt1, DocBytes, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), iCompanyId, iCompanyDocumentId, Session("SystemUserId"))
                    ltlMessage.Text = "Document details saved successfully."
                    ' Disabling the button keeps the same action from being submitted again on a
                    ' later postback.
                    btnOK.Enabled = False
                Else
                    ' Any button caption other than "save" on an existing document deletes that
                    ' document.
                    oMaster.DeleteCompanyDocument(iCompanyDocumentId, Session("SystemUserId"))
                    ltlMessage.Text = "Document Deleted successfully."
                    btnOK.Enabled = False
                    btnDownload.Enabled = False
                End If
            Else
                ' A new document cannot be added without a file, so the method stops and asks for
                ' one.
                If docFileUpload.HasFile = False Then
                    ltlMessage.Text = "Please select a File."
                    Exit Sub
                End If
                iAuditId = 0
                ' Applies the same text cleaning as the edit path and passes document id 0
                ' together with the uploaded file's name and bytes.
                oMaster.AddEditCompanyDocument(txtDocumentName.Text.Replace("'", "").Replace("#", "@123456"), docFileUpload.FileName, dt1, docFileUpload.FileBytes, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), iCompanyId, iCompanyDocumentId, Session("SystemUserId"))
                ltlMessage.Text = "Document details added successfully."
                btnOK.Enabled = False
            End If

        End If
    End Sub

    Protected Sub btnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Dim oMaster As New FenreNorLibrary.Masters
        Dim ds As New DataSet
        Dim iCompanyDocumentId As Integer = CInt(lblCompanyDocumentId.Text)
        ' Streams the stored bytes of an existing document back to the browser as a download.
        If iCompanyDocumentId <> 0 Then
            oMaster.GetCompanyDocumentDetails(ds, iCompanyDocumentId)
            Dim sFileName As String = ds.Tables(0).Rows(0)("FileName")
            Dim DocBytes As Byte() = ds.Tables(0).Rows(0)("DocumentImage")


            Dim context As HttpContext = HttpContext.Current


            ' Clearing the headers and content discards any buffered page output, so the response
            ' carries only the file bytes.
            context.Response.Clear()

            context.Response.ClearHeaders()
            context.Response.ClearContent()
            context.Response.AppendHeader("content-length", DocBytes.Length.ToString())
            ' The stored file name goes into the attachment header, so the browser saves the file
            ' under that name.
            context.Response.AppendHeader("content-disposition", "attachment; filename=""" + sFileName + """")

            context.Response.BinaryWrite(DocBytes)
            context.Response.Flush()
            ' SuppressContent followed by CompleteRequest stops the page markup from being
            ' appended after the flushed file, and it does this without aborting the thread.
            context.Response.SuppressContent = True

            context.ApplicationInstance.CompleteRequest()
        End If

    End Sub
End Class
