' Imports employees from an uploaded file into a chosen company and department. On first load the
' company list is bound with a "- Select -" row of id 0, and choosing a company fills the
' department list the same way. btnLoad_Click parses the file with XmlParser into parallel name
' and value lists, builds FenreNorWebSDKUser objects from them by reflection and shows them in
' grid1. btnDownload_Click reads the grid's data rows back and copies only the fields whose
' checkboxes are ticked into an Employee. It passes each Employee to ImportEmployee, counts
' inserts and updates, and lists changed names, cards and facility codes.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Obout.Grid
Imports System.Web.UI.HtmlControls
Imports System.Convert

Public Class ImportUsersfromUSB
    Inherits System.Web.UI.Page

    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack() Then
            Dim objMasters As New FenreNorLibrary.Masters

            Dim fldsCompanys As New DataSet
            Dim dr As DataRow
            objMasters.GetCompanies(fldsCompanys, Session("SystemUserId"))
            ' A placeholder row with id 0 goes in at index 0 so the list opens on "- Select -";
            ' both the department handler and btnDownload_Click treat 0 as no choice.
            dr = fldsCompanys.Tables(0).NewRow()
            dr("CompanyId") = 0
            dr("CompanyName") = "- Select -"
            fldsCompanys.Tables(0).Rows.InsertAt(dr, 0)
            drpCompny.DataSource = fldsCompanys
            drpCompny.DataTextField = "CompanyName"
            drpCompny.DataValueField = "CompanyId"
            drpCompny.DataBind()
        End If
    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged
        ' SelectedValue is a string that VB converts for this numeric comparison, so the
        ' placeholder "0" returns before any department lookup.
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
            Exit Sub
        End If
        Dim objMasters As New FenreNorLibrary.Masters
        Dim fldsDepartments = New DataSet
        Dim dr As DataRow

        objMasters.GetDepartments(drpCompny.SelectedValue, "", fldsDepartments)

        ' Departments get the same id-0 placeholder row, so an unchosen department also fails the
        ' check in btnDownload_Click.
        dr = fldsDepartments.Tables(0).NewRow()
        dr("DepartmentId") = 0
        dr("DepartmentName") = "- Select -"
        fldsDepartments.Tables(0).Rows.InsertAt(dr, 0)
        drpDepartment.DataSource = fldsDepartments
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()
    End Sub

    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoad.Click
        If fileUpload.HasFile Then
            Dim parser As New XmlParser
            Dim xmlString As String = ""
            Dim FldsListNames As New List(Of String)
            Dim FldsListValues As New List(Of String)
            Dim ConvertStatus As Integer = 0
            Dim utils As New Utilities
            ' ASCII decoding turns any byte above 127 into '?' before parsing.
            xmlString = System.Text.Encoding.ASCII.GetString(fileUpload.FileBytes)
            FldsListNames.Clear()
            FldsListValues.Clear()
            parser.SetEncryptKey("123456")
            ConvertStatus = parser.ParseXml(FldsListNames, FldsListValues, xmlString, 1)
            Dim FldsCount As Integer = FldsListNames.Count
            If ConvertStatus = 0 And FldsCount > 0 Then
                ' The first element name marks where each user starts and the last one where it
                ' ends. For example, the names UserId, UserName, Card, UserId, UserName, Card give
                ' two users, so every record must keep the first record's field order.
                Dim FirstElementName As String = FldsListNames.Item(0)
                Dim LastElementName As String = FldsListNames.Item(FldsCount - 1)
                Dim Employees As New List(Of FenreNorWebSDK.FenreNorWebSDKUser)
                Dim objEmployee As FenreNorWebSDK.FenreNorWebSDKUser
                For I As Integer = 0 To FldsCount - 1
                    If FirstElementName = FldsListNames.Item(I) Then
                        objEmployee = New FenreNorWebSDK.FenreNorWebSDKUser
                    End If
                    ' Each element name is looked up as a property; an unknown name gives Nothing,
                    ' and the error from SetValue, like a failed ChangeType conversion, is
                    ' swallowed so that field is skipped.
                    Dim conProp = objEmployee.GetType.GetProperty(FldsListNames.Item(I))
                    Try
                        conProp.SetValue(objEmployee, Convert.ChangeType(FldsListValues.Item(I), conProp.PropertyType), Nothing)
                    Catch ex As Exception

                    End Try
                    If LastElementName = FldsListNames.Item(I) Then
                        ' The card is reshaped only once the record is complete; btnDownload_Click
                        ' later splits the Card text on a comma into facility code and number.
                        objEmployee.Card = utils.SeparateCardNoAndFacilityCode(objEmployee.Card)
                        If objEmployee.Face.Length > 0 Then
                            objEmployee.FaceCount = 1
                        End If
                        Employees.Add(objEmployee)
                    End If
                Next
                ' btnDownload_Click reads these rows back by the keys UserId, UserName, Card, Fp,
                ' FpCount, Face, FaceCount and AuthMode.
                grid1.DataSource = Employees
                grid1.DataBind()
            Else
                ltlMessage.Text = "Unable to process the file."
            End If
        Else
            ltlMessage.Text = "Please select a file."
        End If
    End Sub

    Protected Sub btnDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDownload.Click
        If grid1.Rows.Count > 0 Then
            ltlMessage.Text = ""
            ' Paging is switched off and the grid rebound so the loop below is not limited to a
            ' single page; paging of 15 is restored after the loop.
            grid1.AllowPaging = False
            grid1.PageSize = -1
            grid1.DataBind()
            Dim rowindex As Integer = 0
            Dim objNewEmployee As New FenreNorLibrary.EmployeeManagement
            Dim InsertCount As Integer = 0
            Dim UpdateCount As Integer = 0
            Dim utils As New Utilities
            Dim msg As String = ""
            Dim iCompnyId As Integer = 0
            Dim iDeptId As Integer = 0
            ' Both lists must yield a non-zero id; the placeholder "0" or an unparsable value
            ' stops the import with a message.
            If Not Int32.TryParse(drpCompny.SelectedValue, iCompnyId) OrElse iCompnyId = 0 Then
                ltlMessage.Text = "Please select a company"
                Exit Sub
            End If
            If Not Int32.TryParse(drpDepartment.SelectedValue, iDeptId) OrElse iDeptId = 0 Then
                ltlMessage.Text = "Please select a department"
                Exit Sub
            End If
            Dim index As Integer = 0
            Dim count = grid1.Rows.Count
            For Each r As GridRow In grid1.Rows
                ' Only data rows are imported, and other row types are passed over.
                If r.RowType = GridRowType.DataRow Then
                    index += 1
                    Dim hst As Hashtable = r.ToHashtable()
                    Dim objEmployee As New FenreNorLibrary.Employee

                    Try
                        objEmployee.EmployeeId = hst("UserId").ToString()
                        ' Text fields are trimmed, lose apostrophes and have each # replaced: "
                        ' A#1' " becomes "A@1234561". A missing column makes ToString throw, and
                        ' the catch leaves the property unset.
                        objEmployee.EmployeeId = objEmployee.EmployeeId.Trim().Replace("'", "").Replace("#", "@123456")
                    Catch ex As Exception

                    End Try

                    ' Each checkbox decides whether its field is copied; an unticked field stays
                    ' as the new Employee holds it.
                    If chkNameSelect.Checked Then
                        Try
                            objEmployee.EmployeeName = hst("UserName").ToString()
                            objEmployee.EmployeeName = objEmployee.EmployeeName.Trim().Replace("'", "").Replace("#", "@123456")
                        Catch ex As Exception

                        End Try
                    End If

                    If chkCardSelect.Checked Then
                        Try
                            objEmployee.CardNumber = hst("Card").ToString()
                            objEmployee.CardNumber = objEmployee.CardNumber.Trim().Replace("'", "").Replace("#", "@123456")
                            ' "12,34345" gives FacilityCode "12" and CardNumber "34345", and any
                            ' parts after a second comma are dropped; without a comma the facility
                            ' code is blank.
                            If objEmployee.CardNumber.Contains(",") Then
                                objEmployee.FacilityCode = objEmployee.CardNumber.Split(","c)(0)
                                objEmployee.CardNumber = objEmployee.CardNumber.Split(","c)(1)
                            Else
                                objEmployee.FacilityCode = ""
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    If chkFpSelect.Checked Then
                        Try
                            ' The fingerprint comes from Base64 text. An empty result clears both
                            ' data and count, while a non-numeric FpCount throws after Fingerprint
                            ' is already set.
                            objEmployee.Fingerprint = System.Convert.FromBase64String(hst("Fp").ToString())
                            objEmployee.NumberOfFingerprint = CInt(hst("FpCount").ToString())


                            If objEmployee.Fingerprint IsNot Nothing AndAlso objEmployee.Fingerprint.Length = 0 Then
                                objEmployee.Fingerprint = Nothing
                                objEmployee.NumberOfFingerprint = 0
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    If chkFaceSelect.Checked Then
                        Try
                            ' Face data follows the same rules as the fingerprint, with FaceCount
                            ' as its count.
                            objEmployee.Face = System.Convert.FromBase64String(hst("Face").ToString())
                            objEmployee.FaceCount = CInt(hst("FaceCount").ToString())

                            If objEmployee.Face IsNot Nothing AndAlso objEmployee.Face.Length = 0 Then
                                objEmployee.Face = Nothing
                                objEmployee.FaceCount = 0
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    Try
                        objEmployee.AuthenticationMode = hst("AuthMode").ToString.Replace("'", "").Replace("#", "@123456")
                    Catch ex As Exception
                        ' A missing AuthMode column lands here and defaults the mode to
                        ' "Card/Finger/Face".
                        objEmployee.AuthenticationMode = "Card/Finger/Face"
                    End Try
                    Dim UserId As Integer = 0
                    Dim sEmpName As String = ""
                    Dim sEmpCard As String = ""
                    Dim sFacilCode As String = ""

                    objEmployee.DepartmentId = iDeptId

                    ' ImportEmployee reports through UserId: 1 counts as an insert, 2 as an
                    ' update, and any other value as neither. For updates, the stored name,
                    ' facility code and card are read back from sEmpName, sFacilCode and sEmpCard.
                    objNewEmployee.ImportEmployee(objEmployee, iCompnyId, UserId, Session("SystemUserId"), sEmpName, sFacilCode, sEmpCard, True)
                    If UserId = 1 Then
                        InsertCount += 1
                    End If

                    If UserId = 2 Then
                        UpdateCount += 1
                        ' A change is listed only when the new value is non-empty and differs from
                        ' the stored one, e.g. stored "Ann" and imported "Anna" add one line; a
                        ' blank import adds nothing.
                        If Not String.IsNullOrEmpty(objEmployee.EmployeeName) AndAlso Not sEmpName.Equals(objEmployee.EmployeeName) Then
                            msg += "EmployeeId : " + objEmployee.EmployeeId + " Name changed from """ + sEmpName + """ to """ + objEmployee.EmployeeName + """" + Environment.NewLine
                        End If
                        If Not String.IsNullOrEmpty(objEmployee.CardNumber) AndAlso Not sEmpCard.Equals(objEmployee.CardNumber) Then
                            msg += "EmployeeId : " + objEmployee.EmployeeId + " Card Number changed from """ + sEmpCard + """ to """ + objEmployee.CardNumber + """" + Environment.NewLine
                        End If
                        If Not String.IsNullOrEmpty(objEmployee.FacilityCode) AndAlso Not sFacilCode.Equals(objEmployee.FacilityCode) Then
                            msg += "EmployeeId : " + objEmployee.EmployeeId + " Facility Code changed from """ + sFacilCode + """ to """ + objEmployee.FacilityCode + """" + Environment.NewLine
                        End If
                    End If
                End If
            Next
            grid1.AllowPaging = True
            grid1.PageSize = 15
            grid1.DataBind()
            ' msg is HTML-encoded before its newlines become <br/>, so quotes or angle brackets in
            ' imported names show as text.
            ltlMessage.Text = "Users downloaded successfully. Inserted: " & InsertCount.ToString() & ", Updated: " & UpdateCount.ToString() & "<br/>" & Server.HtmlEncode(msg).Replace(Environment.NewLine, "<br/>")
        Else
            ltlMessage.Text = "Plz load users."
        End If
    End Sub

End Class
