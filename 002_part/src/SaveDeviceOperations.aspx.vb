' Builds and queues device operations for the command stored in Session("OperationType"). On first
' load the page shows only the input rows that this command needs. On OK it turns those inputs
' into payloads of semicolon-terminated Base64 fields, one payload per selected employee where the
' command targets users. It passes each payload to DeviceManagement.AddDeviceOperation for every
' device id in Session("DeviceIdList"). The session values must exist before the page loads, and
' the success text set by OK also decides where Back goes.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Partial Public Class SaveDeviceOperations
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs only on the first request, because the visibility set here is kept across postbacks
        ' by view state.
        If Not IsPostBack Then
            Dim cmd As String = HttpContext.Current.Session("OperationType").ToString()
            setOperationType(cmd)
        End If
    End Sub

    ''' <summary>
    ''' Every optional row is hidden first, so only the rows for cmd end up visible. GetUser and any
    ''' command not listed here, such as Restart, show no extra inputs.
    ''' </summary>
    Private Sub setOperationType(cmd As String)
        lblOperationType.Text = ""
        trGroupId.Visible = False
        trAuthMode.Visible = False
        trAccessLevel.Visible = False
        trExpiryDate.Visible = False
        chkFpSelection.Visible = False
        trWebURL.Visible = False
        trIpAddress.Visible = False
        trIpAddressMask.Visible = False
        trIpAddressGateway.Visible = False
        trEnroll.Visible = False
        trUserId.Visible = False
        lblOpName.Text = cmd
        If cmd = "AddUser" OrElse cmd = "UpdateUser" Then
            trGroupId.Visible = True
            trAuthMode.Visible = True
            trAccessLevel.Visible = True
            trExpiryDate.Visible = True
            chkFpSelection.Visible = True
        ElseIf cmd = "AddFp" OrElse cmd = "UpdateFp" Then
            trGroupId.Visible = True
        ElseIf cmd = "DeleteUser" OrElse cmd = "DeleteFp" Then
            lblOperationType.Text = "Delete Selected Users"
        ElseIf cmd = "SetWebServerURL" Then
            trWebURL.Visible = True
        ElseIf cmd = "SetIpAddress" Then
            trIpAddress.Visible = True
            trIpAddressMask.Visible = True
            trIpAddressGateway.Visible = True
        ElseIf cmd = "GetUser" Then
        ElseIf cmd = "GetUserIdList" Then
            lblOperationType.Text = "Get Users list"
        ElseIf cmd = "InvokeEnrolUser" Then
            trUserId.Visible = True
            trEnroll.Visible = True
        End If
    End Sub

    Protected Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim operationId As Integer = 0
        Dim objDeviceManagement As DeviceManagement = New DeviceManagement()
        Dim DeviceIdList As List(Of Integer) = New List(Of Integer)()
        Dim cmd As String = HttpContext.Current.Session("OperationType").ToString()
        Dim cmdData As String = ""
        Dim cmdDataList As List(Of String) = New List(Of String)()
        Dim spcmdData As String = ""
        DeviceIdList = DirectCast(Session("DeviceIdList"), List(Of Integer))
        Dim affectedRows As Integer = 0
        Dim dtmExp As DateTime
        ' An empty text box gives a far-future expiry. Otherwise the calendar's selected date is
        ' used, not the typed text.
        If txtExpiryDate.Text = "" Then
            dtmExp = New DateTime(3000, 1, 1, 0, 0, 0, 0)
        Else
            dtmExp = calExpiryDate.SelectedDate
        End If
        If cmd = "AddUser" OrElse cmd = "UpdateUser" Then
            Dim employeeIdList As List(Of String) = New List(Of String)()
            employeeIdList = DirectCast(Session("EmployeeIdList"), List(Of String))
            If employeeIdList.Count = 0 Then
                ltlMessage.Text = "Please select atlest one user."
                Exit Sub
            End If
            ' Each field is ASCII-encoded, then Base64-encoded and followed by ";". For example, a
            ' group id of "1" becomes "MQ==;".
            cmdData += Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtGroupId.Text)) + ";"
            cmdData += Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(drpAuthMode.SelectedValue)) + ";"
            cmdData += Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(drpAccessLevel.SelectedValue)) + ";"
            cmdData += Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(dtmExp.ToString("yyyy-MM-dd"))) + ";"

            If chkFpSelection.Checked = True Then
                ' The suffix is added after the inputs are read, so only the command name passed
                ' to AddDeviceOperation changes, for example to "AddUser+Fp".
                cmd += "+Fp"
            End If
            For Each employeeId As String In employeeIdList
                ' Each employee gets its own payload made of the encoded id followed by the shared
                ' fields. Two employees on three devices therefore give six AddDeviceOperation
                ' calls.
                cmdDataList.Add(Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(employeeId)) + ";" + cmdData)
            Next
        ElseIf cmd = "DeleteUser" OrElse cmd = "DeleteFp" Then
            Dim employeeIdList As List(Of String) = New List(Of String)()
            employeeIdList = DirectCast(Session("EmployeeIdList"), List(Of String))
            If employeeIdList.Count = 0 Then
                ltlMessage.Text = "Please select atlest one user."
                Exit Sub
            End If

            For Each employeeId As String In employeeIdList
                ' Delete payloads carry only the encoded employee id, because no other fields
                ' apply.
                cmdDataList.Add(Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(employeeId)) + ";")
            Next
        ElseIf cmd = "SetWebServerURL" Then
            cmdDataList.Add(Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtWebURL.Text)))
        ElseIf cmd = "SetIpAddress" Then
            ' The address, mask and gateway go into one payload, so each device gets a single
            ' call.
            cmdData = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtIpAddress.Text)) + ";"
            cmdData += Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtMask.Text)) + ";"
            cmdData += Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtGateway.Text)) + ";"
            cmdDataList.Add(cmdData)
        ElseIf cmd = "GetUser" Then
            Dim employeeIdList As List(Of String) = New List(Of String)()
            employeeIdList = DirectCast(Session("EmployeeIdList"), List(Of String))
            If employeeIdList.Count = 0 Then
                ltlMessage.Text = "Please select atleast one user."
                Exit Sub
            End If
            For Each employeeId As String In employeeIdList
                ' cmdData is still empty in this branch, so each payload is just the encoded id
                ' and ";".
                cmdDataList.Add(Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(employeeId)) + ";" + cmdData)
            Next
        ElseIf cmd = "InvokeEnrolUser" Then
            If txtUserId.Text = "" Then
                ltlMessage.Text = "Please enter user id."
                Exit Sub
            End If

            Dim enrollType As String = ""
            If rdbFingerprint.Checked = True Then
                enrollType = "Fingerprint"
            Else
                enrollType = "Face"
            End If

            cmdData = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtUserId.Text)) + ";"
            cmdData += Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(enrollType)) + ";"
            cmdDataList.Add(cmdData)
        ElseIf cmd = "Restart" Then
            ' Commands without inputs still add one empty payload, so the device loop below makes
            ' exactly one call per device.
            cmdDataList.Add("")
        Else
            cmdDataList.Add("")
        End If
        ' The outer loop runs over devices and the inner loop over payloads, so the number of
        ' calls equals devices times payloads.
        For Each item As Integer In DeviceIdList
            For Each cmdData In cmdDataList
                objDeviceManagement.AddDeviceOperation(cmd, item, cmdData, operationId, affectedRows)
            Next
        Next
        ' Disabling OK stops the same operations from being queued again on a second click.
        btnOK.Enabled = False
        ltlMessage.Text = "Operation Details added successfully."
    End Sub
    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Dim cmd As String = HttpContext.Current.Session("OperationType").ToString()
        ' The redirect depends on this exact success text set by btnOK_Click. After a successful
        ' submit, Back returns to the operations list. Otherwise it goes back to the selection
        ' page that matches the command.
        If ltlMessage.Text = "Operation Details added successfully." Then
            Response.Redirect("~/DeviceOperations.aspx")
        Else
            If cmd = "AddUser" OrElse cmd = "UpdateUser" Then
                Response.Redirect("~/AddEdit/SelectEmployees.aspx")
            Else
                Response.Redirect("~/AddEdit/AddDeviceOperations.aspx")
            End If
        End If
    End Sub
End Class
