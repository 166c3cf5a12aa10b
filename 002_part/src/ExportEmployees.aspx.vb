' Lets the user pick a company, then one of its departments, and downloads that department's
' employees as comma-separated text. Company choices load only on the first request, and changing
' company refills the departments. The OK click validates the choices and the file name, confirms
' the company is in the session user's list, and writes the first table from ExportEmployees into
' the response.
Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Partial Class ExportEmployees
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            'populate company drop down list
            'populate a dataset
            Dim objMasters As New Masters()
            Dim ds As New DataSet()

            ' The list holds only the companies GetCompanies returns for the session's
            ' SystemUserId.
            objMasters.GetCompanies(ds, Session("SystemUserId"))

            'add a blank row
            Dim dr As DataRow = ds.Tables(0).NewRow()
            dr("CompanyId") = 0
            dr("CompanyName") = "- Select -"
            ' The placeholder row with id 0 sits at index 0 so it shows first, and btnOK_Click
            ' treats 0 as no selection.
            ds.Tables(0).Rows.InsertAt(dr, 0)

            drpCompny.DataSource = ds
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataBind()
        End If
    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
        Else
            'populate a dataset
            Dim objMasters As New Masters()
            Dim ds As New DataSet()

            objMasters.GetDepartments(drpCompny.SelectedValue, "", ds)

            'add a blank row
            Dim dr As DataRow = ds.Tables(0).NewRow()
            dr("DepartmentId") = 0
            dr("DepartmentName") = "- Select -"
            ds.Tables(0).Rows.InsertAt(dr, 0)

            drpDepartment.DataSource = ds
            drpDepartment.DataTextField = "DepartmentName"
            drpDepartment.DataValueField = "DepartmentId"
            drpDepartment.DataBind()
        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim iCompanyId As Integer = 0
        Dim iDepartmentId As Integer = 0
        'validation
        ltlMessage.Text = ""
        ' A non-numeric posted value or the placeholder 0 stops the export with a message.
        If Not (Integer.TryParse(drpCompny.SelectedValue, iCompanyId)) OrElse iCompanyId = 0 Then
            ltlMessage.Text = "Please select a company"
            Exit Sub
        End If
        ' An id that parses but is not in the session user's company list gets the same message as
        ' no selection.
        If Not UserHasCompany(iCompanyId) Then
            ltlMessage.Text = "Please select a company"
            Exit Sub
        End If
        If Not (Integer.TryParse(drpDepartment.SelectedValue, iDepartmentId)) OrElse iDepartmentId = 0 Then
            ltlMessage.Text = "Please select a department"
            Exit Sub
        End If
        If txtFileName.Text.Contains(".csv") = False Then
            ltlMessage.Text = "file format should be csv only."
            Exit Sub
        End If
        If txtFileName.Text.Trim = "" Then
            ltlMessage.Text = "Please mention file name."
            Exit Sub
        End If
        'Validations passed - create file
        'populate a dataset
        Dim obj As New EmployeeManagement()
        Dim iResultCode As Integer
        Dim ds As New DataSet()

        obj.ExportEmployees(iCompanyId, iDepartmentId, "", ds, iResultCode)

        Dim dataTable As DataTable = ds.Tables(0)

        'Write the code to generate a file and download

        Response.Clear()
        ' clear response data
        Response.Buffer = True


        ' add the header that specifies the file name
        Response.AddHeader("content-disposition", "attachment;filename=""" + ToHeaderFileName(txtFileName.Text.Trim()) + """")
        Response.Charset = ""

        Response.ContentType = "application/text"

        ' Every value, including the last in a row, is followed by a comma, and rows end with
        ' CrLf, so headings Id and Name become Id,Name, on their own line.
        Dim sb As New System.Text.StringBuilder()
        'write column headings
        For k As Integer = 0 To dataTable.Columns.Count - 1
            sb.Append(dataTable.Columns(k).ColumnName + ",")
        Next
        sb.Append(ControlChars.CrLf)
        For i As Integer = 0 To dataTable.Rows.Count - 1
            For k As Integer = 0 To dataTable.Columns.Count - 1
                ' Values are not quoted, so commas inside them become semicolons to keep the
                ' columns aligned; Smith, J is written as Smith; J,
                sb.Append(dataTable.Rows(i)(k).ToString.Replace(",", ";") + ",")
            Next
            sb.Append(ControlChars.CrLf)
        Next

        Response.Output.Write(sb.ToString())
        Response.Flush()
        ' Ending the response here stops the page from appending its own markup after the CSV
        ' text.
        Response.[End]()
    End Sub

    ''' <summary>
    ''' Drops control characters, double quotes and characters invalid in file names, so the name
    ''' cannot close the quoted header value early; a name such as my"list.csv becomes mylist.csv.
    ''' </summary>
    Private Shared Function ToHeaderFileName(ByVal fileName As String) As String
        Dim invalidChars As Char() = System.IO.Path.GetInvalidFileNameChars()
        Dim sbName As New System.Text.StringBuilder()
        For Each c As Char In fileName
            If Not Char.IsControl(c) AndAlso c <> """"c AndAlso Array.IndexOf(invalidChars, c) < 0 Then
                sbName.Append(c)
            End If
        Next
        Return sbName.ToString()
    End Function

    ''' <summary>
    ''' Queries the session user's companies again and scans CompanyId for a match; an empty table
    ''' gives False.
    ''' </summary>
    Private Function UserHasCompany(ByVal companyId As Integer) As Boolean
        Dim objCom As New Masters
        Dim dsCom As New DataSet()
        objCom.GetCompanies(dsCom, CInt(Session.Item("SystemUserId")))
        For Each dr As DataRow In dsCom.Tables(0).Rows
            If Convert.ToInt32(dr.Item("CompanyId")) = companyId Then Return True
        Next
        Return False
    End Function

End Class
