Imports System.Web.Configuration
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Imaging
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Convert
Imports FenreNorLibrary
Public Class DownloadPayslip
    Inherits System.Web.UI.Page
    Dim strEmpId As String
    Dim strEmpName As String
    ''' <summary>
    ''' Without EmpID in Session the user is not signed in, so a startup script sends the top-level
    ''' window back to the login page. The lists are filled only on the first request, so postbacks
    ''' keep the chosen month and year.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("EmpID") IsNot Nothing Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()
            If Not Page.IsPostBack Then
                LoadDropDownList()
                LoadPayslipDocuments()
            End If
        Else
            ClientScript.RegisterStartupScript(Me.[GetType](), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub
    Sub LoadDropDownList()

        Dim objMaster As Masters = New Masters()

        Dim objutility As Utilities = New Utilities()

        Dim dtMonth As DataTable = New DataTable()
        objutility.GetMonthList(dtMonth)
        drpMonth.DataSource = dtMonth
        drpMonth.DataTextField = "MonthLong"
        drpMonth.DataValueField = "Month"
        drpMonth.DataBind()

        ' Preselects the current month by its number, 1 to 12, which must match a value in the
        ' list's Month field.
        drpMonth.SelectedValue = DateTime.Now.Month

        Dim dtYear As DataTable = New DataTable()
        ' Asks for 41 years starting 20 years back, so index 20 is the current year when the list
        ' counts up from its start; in year Y the list would run from Y-20 to Y+20.
        objutility.GetYearList(dtYear, DateTime.Now.Year - 20, 41)
        drpYear.DataSource = dtYear
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()
    End Sub
    Sub LoadPayslipDocuments()
        Try
         

            ' Columns 0 and 1 are shown while binding and hidden right after, so their cells hold
            ' the row data but are not displayed; RowCommand reads the document id from column 0.
            grdPayslip.Columns(0).Visible = True
            grdPayslip.Columns(1).Visible = True

            Dim ds As DataSet = New DataSet()
            Dim objEssManage As EssManagement = New EssManagement()
            Dim dteDate As DateTime = "1900-01-01"
            ' Builds the first day of the chosen month as text and lets VB convert it: year Y with
            ' month 3 gives Y-3-01, the first of March. A failed conversion or load ends in the
            ' Catch, which shows an alert.
            dteDate = drpYear.SelectedValue & "-" & drpMonth.SelectedValue & "-01"
            objEssManage.GetPayslipDocuments(ds, dteDate, Session("ID").ToString())
                grdPayslip.DataSource = ds
                grdPayslip.DataBind()
            grdPayslip.Columns(0).Visible = False
            grdPayslip.Columns(1).Visible = False
        Catch
            ClientScript.RegisterStartupScript(Me.[GetType](), "LoadError", "<script type='text/javascript'>alert('Unable to load payslips. Please try again.'); </script>")
        End Try
      

    End Sub

    Protected Sub grdPayslip_PageIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdPayslip.PageIndexChanging
        grdPayslip.PageIndex = e.NewPageIndex
        LoadPayslipDocuments()
    End Sub
    Protected Sub grdPayslip_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdPayslip.RowCommand
        grdPayslip.Columns(0).Visible = True
        If e.CommandName = "Download" Then
            ' CommandArgument is the row's index within the current page, so it picks from
            ' grdPayslip.Rows rather than from the whole result set.
            Dim index As Integer = System.Convert.ToInt32(e.CommandArgument)
            Dim row As GridViewRow = grdPayslip.Rows(index)
            Dim objEmpMg As EmployeeManagement = New EmployeeManagement
            Dim ds As New Data.DataSet
            Dim intDocId As Integer = CInt(row.Cells(0).Text)

            ' A document id of 0 means there is nothing to download, and the response is left as a
            ' normal page.
            If intDocId <> 0 Then
                objEmpMg.GetEmployeePayslipDocumentDetails(ds, intDocId)
                Dim strFilename As String = ds.Tables(0).Rows(0)("FileName")
                Dim b() As Byte = ds.Tables(0).Rows(0)("DocumentImage")
                Dim currentContext As System.Web.HttpContext = System.Web.HttpContext.Current
                ' The page output is cleared and replaced by the file bytes sent as an attachment.
                ' SuppressContent keeps the page markup from following the file, and
                ' CompleteRequest ends the request without the exception that Response.End would
                ' raise.
                currentContext.Response.Clear()
                currentContext.Response.ClearHeaders()
                currentContext.Response.ClearContent()
                currentContext.Response.AppendHeader("content-length", b.Length.ToString())
                currentContext.Response.AppendHeader("content-disposition",
                                         "attachment; filename=""" & strFilename & """")
                currentContext.Response.BinaryWrite(b)
                currentContext.Response.Flush()
                currentContext.Response.SuppressContent = True
                currentContext.ApplicationInstance.CompleteRequest()

            End If
        End If

        grdPayslip.Columns(0).Visible = False
    End Sub
    Protected Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        LoadPayslipDocuments()
    End Sub
End Class
