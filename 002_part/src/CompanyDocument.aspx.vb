' Lists the signed-in employee's company documents in a paged grid and streams a chosen document
' back to the browser as a file download. Page_Load checks the session for an employee ID: without
' one it sends the parent window to the login page, and with one it binds the grid on the first
' request only. Paging rebinds the grid. Row commands read the document ID from the grid's first
' column to fetch the stored bytes.
Imports System.Web
Imports System.Web.UI.WebControls

Public Class CompanyDocument
    Inherits System.Web.UI.Page
    Dim strEmpId As String
    Dim strEmpName As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("EmpID") IsNot Nothing Then
            strEmpId = Session("EmpID").ToString
            strEmpName = Session("EmpName").ToString

            If Not IsPostBack Then
                Call LoadCompanyDocuments()
            End If

        Else
            ' With no EmpID in session, a startup script sends the enclosing frame's parent window
            ' to ../Default.aspx and no data is loaded.
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If

    End Sub
    Sub LoadCompanyDocuments()
        Try
            ' Columns 0 and 1 are visible during DataBind so their cells get filled, then hidden
            ' again; the download handler later reads the document ID from column 0.
            Me.grdCompDoc.Columns(0).Visible = True
            Me.grdCompDoc.Columns(1).Visible = True
            Dim objDs As New DataSet
            Dim Obj As New FenreNorLibrary.EssManagement
            ' CompanyId from the session picks whose documents are listed; any failure here or in
            ' binding shows an alert instead of an error page.
            Call Obj.GetCompanyDocuments(objDs, CInt(Session("CompanyId").ToString))
            grdCompDoc.DataSource = objDs
            grdCompDoc.DataBind()
            Me.grdCompDoc.Columns(0).Visible = False
            Me.grdCompDoc.Columns(1).Visible = False
        Catch ex As Exception
            ClientScript.RegisterStartupScript(Me.GetType(), "LoadError", "<script type='text/javascript'>alert('Company documents could not be loaded.');</script>")
        End Try
    End Sub
    Protected Sub grdCompDoc_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdCompDoc.PageIndexChanging
        ' The new page index must be set before rebinding, because the data source is not kept
        ' between requests.
        grdCompDoc.PageIndex = e.NewPageIndex
        Call LoadCompanyDocuments()
    End Sub

    Protected Sub grdCompDoc_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdCompDoc.RowCommand
        Me.grdCompDoc.Columns(0).Visible = True
        If e.CommandName = "Download" Then
            ' CommandArgument holds the row's index on the current page, which picks the grid row.
            Dim indexNo As Int32 = Convert.ToInt32(e.CommandArgument)
            Dim row As GridViewRow = grdCompDoc.Rows(indexNo)
            Dim obj As New FenreNorLibrary.Masters
            Dim objDs As New DataSet
            Dim DocID As Int32 = CInt(row.Cells(0).Text)
            ' An ID of 0 skips the download, and the page just renders again.
            If DocID <> 0 Then
                'the following line of code is to get the data from table
                Call obj.GetCompanyDocumentDetails(objDs, DocID)
                Dim strFileName As String = CStr(objDs.Tables(0).Rows(0)("FileName"))
                Dim bytes() As Byte = CType(objDs.Tables(0).Rows(0)("DocumentImage"), Byte())

                Dim context As HttpContext = HttpContext.Current
                ' The response is cleared so only the headers below and the file bytes reach the
                ' browser.
                context.Response.Clear()
                context.Response.ClearHeaders()
                context.Response.ClearContent()
                context.Response.AppendHeader("content-length", bytes.Length.ToString())
                ' An attachment disposition makes the browser save the bytes under the stored file
                ' name.
                context.Response.AppendHeader("content-disposition", "attachment; filename=""" & strFileName & """")
                context.Response.BinaryWrite(bytes)
                context.Response.Flush()
                ' SuppressContent and CompleteRequest keep the page markup from being appended
                ' after the file bytes.
                context.Response.SuppressContent = True
                context.ApplicationInstance.CompleteRequest()
            End If
        End If
        Me.grdCompDoc.Columns(0).Visible = False
    End Sub

End Class
