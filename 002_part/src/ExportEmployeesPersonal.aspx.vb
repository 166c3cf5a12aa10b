''' <summary>
''' Lets the signed-in user pick one of their companies and download its employees' personal details
''' as a tab-separated text file sent with an Excel content type. Page_Load fills the company
''' dropdown from the company list for the session's SystemUserId. btnOK_Click checks the choice
''' against that same list, then asks the library for the export data and streams a header line and
''' one line per row. UserHasCompany repeats the company lookup so that only companies from the
''' user's own list can be exported.
''' </summary>
Public Class ExportEmployeesPersonal
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The dropdown is bound only on the first request, so a postback keeps the user's selection.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim objCom As New FenreNorLibrary.Masters
            Dim dsCom As New DataSet()
            objCom.GetCompanies(dsCom, CInt(Session.Item("SystemUserId")))
            Dim dtrCom As DataRow = dsCom.Tables(0).NewRow
            dtrCom.Item("CompanyId") = 0
            dtrCom.Item("CompanyName") = "- Select -"
            ' The placeholder row uses id 0 and sits at index 0, and btnOK_Click refuses 0, so the
            ' user must choose a real company.
            dsCom.Tables(0).Rows.InsertAt(dtrCom, 0)
            drpCompny.DataSource = dsCom
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataBind()
        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' This comma-separated list names the columns that are passed to the export call.
        Dim numList As String = "EmployeeId,ContactNumber,AlternateContactNumber,PersonalEMail,SpouseName,FatherName,MotherName,DOB,NumberOfMaleChildren,NumberOfFemaleChildren,PresentAddress,PermanentAddress,EmergencyContact,ModeOfTransport,HealthInsurance,PassportDetails,FoodPreference,NationalID,IncomeTax,BankAccount,DrivingLicense,Hobbies"
        Dim CompanyId As Integer = 0
        If Integer.TryParse(drpCompny.SelectedValue, CompanyId) = False OrElse CompanyId = 0 Then
            ltlMessage.Text = "Please select a company"
        ElseIf Not UserHasCompany(CompanyId) Then
            ltlMessage.Text = "Please select a company"
        ElseIf Not txtFileName.Text.Contains("xls") Then
            ltlMessage.Text = "file format should be excel only."
        ElseIf txtFileName.Text.Trim = "" Then
            ltlMessage.Text = "Please mention file name."
        Else
            Dim objEmp As New FenreNorLibrary.EmployeeManagement
            Dim ds As New DataSet()
            Dim flag As Integer = 0
            objEmp.ExportEmployeesToExcel(CompanyId, 0, numList, ds, flag)
            Response.ClearContent()
            Response.Buffer = True
            Response.AddHeader("content-disposition", String.Format("attachment; filename={0}", txtFileName.Text))
            Response.ContentType = "application/excel"
            Dim dt As DataTable = ds.Tables(0)
            Dim colLine As String = String.Empty
            ' write out header
            For Each column As DataColumn In dt.Columns
                ' colLine is empty before the first column and a tab after it, so columns are
                ' separated by tabs with no leading tab.
                Response.Write(colLine + column.ColumnName)
                colLine = vbTab
            Next
            Response.Write(vbLf)
            ' write out rows
            For Each row As DataRow In dt.Rows
                colLine = ""
                For i As Integer = 0 To dt.Columns.Count - 1
                    If dt.Columns(i).DataType.Name.ToLower = "datetime" Then
                        ' Dates are written as yyyy-MM-dd, and a DBNull date becomes an empty
                        ' field.
                        Response.Write(colLine + If(IsDBNull(row(i)), "", CDate(Convert.ToString(row(i))).ToString("yyyy-MM-dd")))
                    Else
                        ' Carriage returns and line feeds become spaces so each record stays on
                        ' one line, and the two-character texts \n and \r are removed.
                        Response.Write(colLine + Convert.ToString(row(i)).TrimEnd("\\").Replace(ControlChars.Cr, " ").Replace(ControlChars.CrLf, " ").Replace("\n", "").Replace("\r", "").Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " "))
                    End If
                    colLine = vbTab
                Next i
                Response.Write(vbLf)
            Next row
            ' Ending the response stops the page markup from being added after the file content.
            Response.End()
        End If

    End Sub

    ''' <summary>
    ''' The company list is loaded again on each call, and the result is True only if some row's
    ''' CompanyId equals the given id.
    ''' </summary>
    Private Function UserHasCompany(ByVal companyId As Integer) As Boolean
        Dim objCom As New FenreNorLibrary.Masters
        Dim dsCom As New DataSet()
        objCom.GetCompanies(dsCom, CInt(Session.Item("SystemUserId")))
        For Each dr As DataRow In dsCom.Tables(0).Rows
            If Convert.ToInt32(dr.Item("CompanyId")) = companyId Then Return True
        Next
        Return False
    End Function

End Class
