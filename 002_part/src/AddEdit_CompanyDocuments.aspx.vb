Imports FenreNorLibrary.Masters

Public Class AddEdit_CompanyDocuments
    Inherits System.Web.UI.Page

    Protected WithEvents item1 As Global.OboutInc.EasyMenu_Pro.MenuItem
    Protected WithEvents EasymenuTabStrip As Global.OboutInc.EasyMenu_Pro.EasyMenu
    Protected WithEvents lblCompanyName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblCompanyId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tplEditBtn As Global.Obout.Grid.GridTemplate
    Protected WithEvents tplDate As Global.Obout.Grid.GridTemplate
    Protected WithEvents grid1 As Global.Obout.Grid.Grid
    Protected WithEvents ltlMessage As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents btnOK As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Shared, so there is one value for the whole application rather than one per page instance;
    ''' on first load it takes the Code query value, or 0 when that value cannot be converted to an
    ''' integer.
    ''' </summary>
    Public Shared CompanyId As Integer

    ''' <summary>
    ''' Runs on every Load event but fills the label and grid only on the first request, so
    ''' postbacks keep the grid as it was rendered.
    ''' </summary>
    Protected Sub RebindGrid(sender As Object, e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    CompanyId = Request.QueryString("Code")
                Catch ex As Exception
                    CompanyId = 0
                End Try
                ' The name is HTML-encoded so query text is shown as plain text rather than
                ' markup.
                lblCompanyName.Text = "Selected Company Name:" & Server.HtmlEncode(Request.QueryString("Name"))
            End If
            LoadGrid()
        End If
    End Sub

    ''' <summary>
    ''' Reads the company id from the Code query value again rather than from CompanyId; it is
    ''' called on first load and after each delete so the grid shows the current list.
    ''' </summary>
    Public Sub LoadGrid()
        Dim objCom As New FenreNorLibrary.Masters, dtsNew As New DataSet
        Dim nCompanyId As Integer = Request.QueryString("Code")
        objCom.GetCompanyDocumentList(dtsNew, nCompanyId)
        grid1.DataSource = dtsNew
        grid1.DataBind()
    End Sub

    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Response.Redirect("~/Companies.aspx")
    End Sub

    Protected Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Passes Code on as CompanyId, with both values URL-encoded.
        Response.Redirect("~/AddEdit/AddEditCompanyDocument.aspx?CompanyId=" & Server.UrlEncode(Request.QueryString("Code")) & "&Name=" & Server.UrlEncode(Request.QueryString("Name")) & "")
    End Sub

    Public Sub DeleteRecord(sender As Object, e As Obout.Grid.GridRecordEventArgs)
        Try
            Dim objC As New FenreNorLibrary.Masters
            ' Despite its name, nCompanyId holds the grid row's CompanyDocumentId.
            Dim nCompanyId As Integer = e.Record("CompanyDocumentId").ToString
            ' The current user's SystemUserId from the session is sent with the delete; any
            ' exception skips the reload and its message is shown in ltlMessage.
            objC.DeleteCompanyDocument(nCompanyId, CInt(Session("SystemUserId").ToString))
            LoadGrid()
        Catch ex As Exception
            ltlMessage.Text = ex.Message
        End Try
    End Sub

End Class
