Imports Obout.Grid
Imports Obout.Interface
Imports System.Text
Imports System.IO
Imports System.Reflection

Partial Class ImportTransactionfromUSB
    Inherits System.Web.UI.Page
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim objDevice As New RealBioLibrary.DeviceManagement
            Dim ds As New DataSet
            ' Device id 0 and empty strings are passed to GetDeviceList, and the result is bound
            ' with a "- Select -" row at value 0, which btnDownload_Click rejects.
            objDevice.GetDeviceList(ds, 0, "", "", "", "", "", "")
            Dim drv As DataRow = ds.Tables(0).NewRow
            drv.Item("DeviceId") = 0
            drv.Item("DeviceName") = "- Select -"
            ds.Tables(0).Rows.InsertAt(drv, 0)
            drpDevice.DataSource = ds
            drpDevice.DataTextField = "DeviceName"
            drpDevice.DataValueField = "DeviceId"
            drpDevice.DataBind()
        End If
    End Sub

    Protected Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        ltlMessage.Text = ""
        If fileUpload.HasFile Then
            Dim objXMLParser As New XmlParser
            Dim strXML As String = ""
            Dim arrParams As New List(Of String)
            Dim arrValues As New List(Of String)
            Dim bRes As Integer = 0
            ' Decodes the upload as ASCII, so any byte above 127 becomes '?' before parsing.
            strXML = System.Text.Encoding.ASCII.GetString(fileUpload.FileBytes)
            arrParams.Clear()
            arrValues.Clear()
            objXMLParser.SetEncryptKey("YOUR_ENCRYPT_KEY")
            ' The parser fills two parallel lists: arrParams holds property names and arrValues
            ' holds the value at the same index. A return of 0 with at least one name counts as
            ' success.
            bRes = objXMLParser.ParseXml(arrParams, arrValues, strXML, 1)
            Dim arrParamCount As Integer = arrParams.Count
            If (bRes = 0 And arrParamCount > 0) Then
                Dim strStartParam As String = arrParams(0)
                Dim strEndParam As String = arrParams(arrParamCount - 1)
                Dim lstTransactions As New List(Of RealBioWebSDK.RealBioWebSDKTransaction)
                Dim objLog As RealBioWebSDK.RealBioWebSDKTransaction = Nothing
                For i As Integer = 0 To arrParamCount - 1
                    ' The first name marks where each record starts and the last name marks where
                    ' it ends. For names UserId, TDate, FunCode, Value, UserId, TDate, FunCode,
                    ' Value, two transaction objects are created and added.
                    If strStartParam = arrParams(i) Then
                        objLog = New RealBioWebSDK.RealBioWebSDKTransaction
                    End If
                    Dim prop As PropertyInfo = objLog.GetType().GetProperty(arrParams(i))
                    ' An unknown property name leaves prop as Nothing, and a failed conversion
                    ' throws. Both are swallowed here, so that field is simply left at its
                    ' default.
                    Try
                        prop.SetValue(objLog, Convert.ChangeType(arrValues(i), prop.PropertyType), Nothing)
                    Catch ex As Exception
                    End Try
                    If (strEndParam = arrParams(i)) Then
                        lstTransactions.Add(objLog)
                    End If
                Next
                grid1.DataSource = lstTransactions
                grid1.DataBind()
            Else
                ltlMessage.Text = "Unable to process the file."
            End If
        Else
            ltlMessage.Text = "Please select a file."
        End If
    End Sub

    Protected Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        If grid1.Rows.Count > 0 Then
            ltlMessage.Text = ""
            ' Paging is switched off and the grid rebound so the loop below walks all loaded rows
            ' rather than one page. Paging is restored at 15 afterwards.
            grid1.AllowPaging = False
            grid1.PageSize = -1
            grid1.DataBind()
            Dim iDeviceId As Integer = 0
            iDeviceId = CInt(drpDevice.SelectedValue)
            If (iDeviceId = 0) Then
                ltlMessage.Text = "Please select a device."
                Exit Sub
            End If
            Dim objEmp As New RealBioLibrary.EmployeeManagement
            Dim objDevice As New RealBioLibrary.DeviceManagement
            Dim iIsAttendance As Integer = 0
            Dim ds As New DataSet
            objDevice.GetDeviceDetails(iDeviceId, ds)
            ' Leaves iIsAttendance at 0 when the column value is not an integer.
            Integer.TryParse(ds.Tables(0).Rows(0).Item("IsAttendance").ToString(), iIsAttendance)
            Dim dtLastUpdatedTime As Date
            Try
                dtLastUpdatedTime = CDate(ds.Tables(0).Rows(0).Item("TransactionTimestamp").ToString())
            Catch ex As Exception
                ' Falls back to 1900-01-01 when the stored timestamp is missing or unparsable, so
                ' any imported TDate is later and replaces it.
                dtLastUpdatedTime = New Date(1900, 1, 1, 0, 0, 0, 0)
            End Try
            Dim iLogCount As Integer = grid1.Rows.Count
            For Each row As Obout.Grid.GridRow In grid1.Rows
                If row.RowType = Obout.Grid.GridRowType.DataRow Then
                    Dim hash As Hashtable = row.ToHashtable
                    Dim fingerid As Integer = 0
                    Dim iUserId As Integer = 0
                    Dim objEmployee As New RealBioLibrary.Employee
                    objEmployee.EmployeeId = hash.Item("UserId").ToString
                    ' Called before AddDeviceLog for each row, with iUserId starting at 0 and the
                    ' session's SystemUserId cast to an integer.
                    objEmp.ImportEmployee(objEmployee, 0, iUserId, CInt(Session("SystemUserId")), "", "", "", True)

                    objDevice.AddDeviceLog(objEmployee.EmployeeId, iDeviceId, CDate(hash.Item("TDate").ToString), hash.Item("FunCode").ToString, Date.Now, 0, iIsAttendance, fingerid, iUserId, hash.Item("Value").ToString)
                    ' Keeps the latest TDate seen across all rows, which is written back once the
                    ' loop finishes.
                    If (CDate(hash.Item("TDate").ToString) > dtLastUpdatedTime) Then dtLastUpdatedTime = CDate(hash.Item("TDate").ToString)
                End If
            Next
            objDevice.SetTransactionTimeStamp(iDeviceId, dtLastUpdatedTime)
            grid1.AllowPaging = True
            grid1.PageSize = 15
            grid1.DataBind()
            ltlMessage.Text = "Logs Downloaded successfully."
        Else
            ltlMessage.Text = "Plz load transactions"
        End If
    End Sub
End Class
