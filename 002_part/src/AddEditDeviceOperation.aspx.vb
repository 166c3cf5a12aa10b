' Adds, edits or deletes one stored operation for a device. On first load it fills the device list
' and, when the query string carries a nonzero Code, reads that operation, splits its value on
' semicolons and Base64-decodes each part into locked input rows; otherwise it stays in add mode.
' Changing the operation type shows only the rows that type uses. The OK button rebuilds the value
' in the same field order and calls add, edit or delete on the library object, choosing by the id
' kept in lblOpId and by the button's caption.
Partial Class AddEdit_AddEditDeviceOperation
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then

            ' default setting in insert mode
            btnOK.Text = "Add"
            ' lblOpId carries the operation id across postbacks; btnOK_Click reads it back, so 0
            ' here means add mode.
            lblOpId.Text = 0
            Dim opId As Integer = 0

            'fill device list
            Dim objDevManagement As FenreNorLibrary.DeviceManagement = New FenreNorLibrary.DeviceManagement
            Dim dsList As DataSet = New DataSet
            objDevManagement.GetDeviceList(dsList, 0, "", "", "", "", "", "")

            drpDevice.DataTextField = "DeviceName"
            drpDevice.DataValueField = "DeviceId"
            drpDevice.DataSource = dsList
            drpDevice.DataBind()

            If (Request.QueryString("Code") IsNot Nothing) Then
                Try
                    ' A non-numeric Code makes this conversion throw, and the catch falls back to
                    ' 0, which leads to add mode below.
                    opId = Request.QueryString("Code")
                Catch ex As Exception
                    opId = 0
                End Try
                lblOpId.Text = opId

                If (opId <> 0) Then

                    ' Any Command value switches to delete mode. The caption set here is what
                    ' btnOK_Click later tests to choose between save and delete.
                    If (Request.QueryString("Command") Is Nothing) Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    Dim dsOpDesc As DataSet = New DataSet
                    objDevManagement.GetDeviceOperationDetails(opId, dsOpDesc)
                    ' Only the first row of the first table is read, so a row is expected to exist
                    ' for this id; with none, Rows(0) throws.
                    Dim DeviceId As Integer = dsOpDesc.Tables(0).Rows(0)("DeviceId")
                    Dim OpName As String = dsOpDesc.Tables(0).Rows(0)("OpName")
                    Dim OpValue As String = dsOpDesc.Tables(0).Rows(0)("OpValue")

                    Dim Status As String = dsOpDesc.Tables(0).Rows(0)("OpStatus")
                    Dim CreatedDate As DateTime = dsOpDesc.Tables(0).Rows(0)("CreatedDate")

                    ' select device and operation type
                    drpDevice.SelectedValue = DeviceId
                    ' btnOK_Click appends "+Fp" when the checkbox is ticked, so it is split off
                    ' here. For example, "AddUser+Fp" selects "AddUser" and ticks chkFpSelection.
                    If OpName.Contains("+Fp") Then
                        drpOperationType.SelectedValue = OpName.Split("+")(0)
                        chkFpSelection.Checked = True
                    Else
                        drpOperationType.SelectedValue = OpName
                    End If

                    ' Device and type are locked in edit and delete mode, so btnOK_Click reads
                    ' back the same values that were loaded.
                    drpDevice.Enabled = False
                    drpOperationType.Enabled = False

                    ' Parts are indexed in the order btnOK_Click writes them. Values saved with a
                    ' trailing ";" yield one extra empty element, which is never read.
                    Dim aryOpValue As String() = OpValue.Split(";")

                    ' setup operation type
                    If (OpName.Contains("AddUser") OrElse OpName.Contains("UpdateUser")) Then
                        txtUserId.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(0)))
                        trUserId.Visible = True
                        txtUserId.Enabled = False

                        txtGroupId.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(1)))
                        trGroupId.Visible = True
                        txtGroupId.Enabled = False

                        drpAuthMode.SelectedValue = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(2)))
                        trAuthMode.Visible = True
                        drpAuthMode.Enabled = False

                        drpAccessLevel.SelectedValue = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(3)))
                        trAccessLevel.Visible = True
                        drpAccessLevel.Enabled = False

                        ' The decoded text was written as "yyyy-MM-dd" and is converted implicitly
                        ' to a date here.
                        calExpiryDate.SelectedDate = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(4)))
                        trExpiryDate.Visible = True
                        calExpiryDate.Enabled = False


                    ElseIf (OpName = "AddFp" OrElse OpName = "UpdateFp") Then

                        txtUserId.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(0)))
                        trUserId.Visible = True
                        txtUserId.Enabled = False

                        txtGroupId.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(1)))
                        trGroupId.Visible = True
                        txtGroupId.Enabled = False

                    ElseIf (OpName = "DeleteUser" OrElse OpName = "DeleteFp") Then

                        txtUserId.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(0)))
                        trUserId.Visible = True
                        txtUserId.Enabled = False

                    ElseIf (OpName = "SetWebServerURL") Then

                        txtWebURL.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(0)))
                        trWebURL.Visible = True
                        txtWebURL.Enabled = False


                    ElseIf (OpName = "SetIpAddress") Then

                        txtIpAddress.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(0)))
                        trIpAddress.Visible = True
                        txtIpAddress.Enabled = False

                        txtMask.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(1)))
                        trIpAddressMask.Visible = True
                        txtMask.Enabled = False

                        txtGateway.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(2)))
                        trIpAddressGateway.Visible = True
                        txtGateway.Enabled = False

                    ElseIf (OpName = "GetUser") Then

                        txtUserId.Text = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(aryOpValue(0)))
                        trUserId.Visible = True
                        txtUserId.Enabled = False
                    End If

                    lblCreatedDt.Text = CreatedDate.ToString("dd/MMM/yyyy HH:mm:ss")
                    txtStatus.Text = Status
                    trStatus.Visible = True

                    trCreatedDate.Visible = True

                Else
                    ' New operations default the expiry date to 1 January 3000.
                    calExpiryDate.SelectedDate = New DateTime(3000, 1, 1, 0, 0, 0, 0)
                End If
            Else
                calExpiryDate.SelectedDate = New DateTime(3000, 1, 1, 0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides every optional row, then shows the ones the given type uses. An unknown type leaves
    ''' them all hidden. The status and created-date rows are not touched, and the fingerprint
    ''' checkbox is shown only for AddUser and UpdateUser.
    ''' </summary>
    Private Sub setOperationType(ByVal cmd As String)

        trUserId.Visible = False
        trGroupId.Visible = False
        trAuthMode.Visible = False
        trAccessLevel.Visible = False
        trExpiryDate.Visible = False
        chkFpSelection.Visible = False

        trWebURL.Visible = False
        trIpAddress.Visible = False
        trIpAddressMask.Visible = False
        trIpAddressGateway.Visible = False

        If (cmd = "AddUser" OrElse cmd = "UpdateUser") Then

            trUserId.Visible = True
            trGroupId.Visible = True
            trAuthMode.Visible = True
            trAccessLevel.Visible = True
            trExpiryDate.Visible = True
            chkFpSelection.Visible = True

        ElseIf (cmd = "AddFp" OrElse cmd = "UpdateFp") Then

            trUserId.Visible = True
            trGroupId.Visible = True

        ElseIf (cmd = "DeleteUser" OrElse cmd = "DeleteFp") Then

            trUserId.Visible = True

        ElseIf (cmd = "SetWebServerURL") Then

            trWebURL.Visible = True

        ElseIf (cmd = "SetIpAddress") Then

            trIpAddress.Visible = True
            trIpAddressMask.Visible = True
            trIpAddressGateway.Visible = True

        ElseIf (cmd = "GetUser") Then

            trUserId.Visible = True

        End If
    End Sub

    Protected Sub drpOperationType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpOperationType.SelectedIndexChanged
        setOperationType(drpOperationType.SelectedValue)
    End Sub

    Protected Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The label text is converted implicitly to Integer, so 0 here means add mode.
        Dim opId As Integer = lblOpId.Text
        Dim objDeviceMgmt As FenreNorLibrary.DeviceManagement = New FenreNorLibrary.DeviceManagement

        Dim deviceId As Integer = drpDevice.SelectedValue
        Dim opType As String = drpOperationType.SelectedValue
        Dim opValue As String = ""
        ' Single quotes are stripped from the status text, and "#" is replaced with a fixed marker
        ' before the text is sent on.
        Dim opStatus As String = txtStatus.Text.Replace("'", "").Replace("#", "@123456")
        Dim returnValue As Integer = 0

        ' Each field is turned into ASCII bytes, then Base64, then followed by ";". For example,
        ' user id "7" becomes byte 0x37, then "Nw==", so the value starts "Nw==;". The field order
        ' must match the indexes Page_Load decodes.
        If (opType = "AddUser" OrElse opType = "UpdateUser") Then

            opValue = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtUserId.Text)) & ";"
            opValue &= Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtGroupId.Text)) & ";"
            opValue &= Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(drpAuthMode.SelectedValue)) & ";"
            opValue &= Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(drpAccessLevel.SelectedValue)) & ";"
            opValue &= Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(calExpiryDate.SelectedDate.ToString("yyyy-MM-dd"))) & ";"
            If (chkFpSelection.Checked = True) Then
                ' The suffix is added after the value is built. On reload, Page_Load strips it to
                ' reselect the type and tick the checkbox.
                opType &= "+Fp"
            End If

        ElseIf (opType = "AddFp" OrElse opType = "UpdateFp") Then

            opValue = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtUserId.Text)) & ";"
            opValue &= Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtGroupId.Text)) & ";"

        ElseIf (opType = "DeleteUser" OrElse opType = "DeleteFp") Then

            opValue = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtUserId.Text)) & ";"

        ElseIf (opType = "SetWebServerURL") Then

            ' Unlike the other types, this value has no trailing ";". Page_Load reads only element
            ' 0, so both forms decode the same way.
            opValue = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtWebURL.Text))

        ElseIf (opType = "SetIpAddress") Then

            opValue = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtIpAddress.Text)) & ";"
            opValue &= Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtMask.Text)) & ";"
            opValue &= Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtGateway.Text)) & ";"

        ElseIf (opType = "GetUser") Then

            opValue = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(txtUserId.Text)) & ";"

        End If

        If (opId <> 0) Then

            ' The caption set in Page_Load decides between save and delete. Both branches disable
            ' the button, so the action is not posted again from this page.
            If (btnOK.Text.ToLower = "save") Then
                objDeviceMgmt.EditDeviceOperation(opId, opType, deviceId, opValue, opStatus, returnValue)
                ltlMessage.Text = "Device operation details saved successfully."
                btnOK.Enabled = False
            Else
                objDeviceMgmt.DeleteDeviceOperation(opId)
                ltlMessage.Text = "Deleted successfully."
                btnOK.Enabled = False
            End If
        Else
            ' In add mode opStatus is not passed, and opId is handed to the library along with the
            ' built type and value.
            objDeviceMgmt.AddDeviceOperation(opType, deviceId, opValue, opId, returnValue)
            btnOK.Enabled = False
            ltlMessage.Text = "Operation Details added successfully."
        End If
    End Sub

    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' Leaves the form without saving and returns to the operations list.
        Response.Redirect("~/DeviceOperations.aspx")
    End Sub
End Class
