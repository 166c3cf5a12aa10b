Imports System.Web
Imports System.Web.Security.DefaultAuthenticationModule
Imports System.Web.Services
Imports System.Web.Security
Imports System.Web.UI

Partial Class AddEdit_AddEditDevice
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Sends the user back to the device list without saving anything from the form.
    ''' </summary>
    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Response.Redirect("~/DeviceList.aspx")
    End Sub
    ''' <summary>
    ''' On page load function
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">EventArgs</param>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Fills the form only on the first request, so that postbacks keep whatever the user has
        ' typed instead of reloading it from the database.
        If Not IsPostBack Then
            btnOK.Text = "Add"
            ' lblDevId carries the device id across the postback to btnOK_Click, where 0 means a
            ' new device is being added.
            lblDevId.Text = 0
            Dim deviceId As Integer = 0

            Dim DeviceMan As New FenreNorLibrary.DeviceManagement
            If Request.QueryString("DeviceId") IsNot Nothing Then
                ' A non-numeric DeviceId, for example "abc", fails the conversion and falls back
                ' to 0, so the page stays in add mode.
                Try
                    deviceId = Request.QueryString("DeviceId")
                Catch ex As Exception
                    deviceId = 0
                End Try
                lblDevId.Text = deviceId
                If deviceId <> 0 Then
                    ' The presence of any Command value switches to delete mode; btnOK_Click reads
                    ' the button text back to choose between saving and deleting.
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If
                    Dim dsDetail As New DataSet
                    ' GetDeviceDetails fills dsDetail, and the form then reads every field from
                    ' the first row of its first table.
                    DeviceMan.GetDeviceDetails(deviceId, dsDetail)

                    'Fill the form fields
                    txtDeviceName.Text = dsDetail.Tables(0).Rows(0)("DeviceName")
                    txtIpAddress.Text = dsDetail.Tables(0).Rows(0)("IPAddress")
                    txtSerialNumber.Text = dsDetail.Tables(0).Rows(0)("SerialNumber")
                    txtCommPwd.Text = dsDetail.Tables(0).Rows(0)("CommPassword")
                    txtLocation.Text = dsDetail.Tables(0).Rows(0)("Location")
                    drpDirection.SelectedValue = dsDetail.Tables(0).Rows(0)("Direction")
                    txtPingDelay.Text = dsDetail.Tables(0).Rows(0)("PingDelay")
                    calTransTime.SelectedDate = dsDetail.Tables(0).Rows(0)("TransactionTimestamp")
                    calUserTime.SelectedDate = dsDetail.Tables(0).Rows(0)("UserTimestamp")
                    calDeleteTime.SelectedDate = dsDetail.Tables(0).Rows(0)("DeleteTimestamp")

                    ' The stored flag is compared as text against 1, so a value of "1" ticks the
                    ' box and anything else clears it.
                    chkAttendanceDevice.Checked = dsDetail.Tables(0).Rows(0)("IsAttendance").ToString = 1

                    ' If the time zone column cannot be read, the field shows "0", which is also
                    ' the default btnOK_Click uses for unparseable input.
                    Try
                        txtTimeZobeDiff.Text = dsDetail.Tables(0).Rows(0)("TimeZoneDiffMins").ToString
                    Catch ex As Exception
                        txtTimeZobeDiff.Text = "0"
                    End Try

                    ' A year of 1900 marks an unset date, so the calendar's first visible month is
                    ' moved only for real dates.
                    If calTransTime.SelectedDate.Year <> 1900 Then
                        calTransTime.DateFirstMonth = calTransTime.SelectedDate
                    End If
                    If calUserTime.SelectedDate.Year <> 1900 Then
                        calUserTime.DateFirstMonth = calUserTime.SelectedDate
                    End If
                    If calDeleteTime.SelectedDate.Year <> 1900 Then
                        calDeleteTime.DateFirstMonth = calDeleteTime.SelectedDate
                    End If
                End If
            Else
                ' New devices start with the same 1900-01-01 date that the edit path treats as
                ' unset.
                calTransTime.SelectedDate = "1900-01-01"
                calUserTime.SelectedDate = "1900-01-01"
                calDeleteTime.SelectedDate = "1900-01-01"
                chkAttendanceDevice.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' On clicking OK button function
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">EventArgs</param>

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        'Get the DeviceId from label lblDevId
        Dim deviceId As Integer = lblDevId.Text
        Dim DeviceMan As New FenreNorLibrary.DeviceManagement
        'Fill in the data if DeviceId = 0
        'If not, update the data in the DB table
        Dim DeviceName As String = txtDeviceName.Text.Replace("'", "").Replace("#", "@123456")
        ' Each text field has its single quotes removed and every '#' replaced with a fixed string
        ' before it is passed on.
        Dim IpAddress As String = txtIpAddress.Text.Replace("'", "").Replace("#", "@123456")
        Dim SerialNumber As String = txtSerialNumber.Text.Replace("'", "").Replace("#", "@123456")
        Dim CommPwd As String = txtCommPwd.Text.Replace("'", "").Replace("#", "@123456")
        Dim Location As String = txtLocation.Text.Replace("'", "").Replace("#", "@123456")
        Dim Direction As String = drpDirection.SelectedValue
        Dim PingDelay As Integer = 0
        ' A blank or non-numeric delay becomes 10, and any larger value is capped at 10, so "25"
        ' becomes 10 while "4" stays 4.
        If Not Integer.TryParse(txtPingDelay.Text.Trim, PingDelay) Then PingDelay = 10
        If PingDelay > 10 Then PingDelay = 10
        Dim TimeZoneDiffMins As Integer = 0
        If Not Integer.TryParse(txtTimeZobeDiff.Text.Trim, TimeZoneDiffMins) Then TimeZoneDiffMins = 0
        ' The add and edit calls set DupStatus, where 1 reports a duplicate serial number and 2 a
        ' duplicate IP address.
        Dim DupStatus As Integer = 0
        If deviceId <> 0 Then
            ' In edit mode, any button text other than "save", which in practice means "Delete",
            ' falls through to deleting the device.
            If btnOK.Text.ToLower = "save" Then
                'Save the data in the DB table
                If txtDeviceName.Text = "" Then
                    ltlMessage.Text = "Device name cannot be blank"
                    Exit Sub
                End If
                ' On save, the dates are taken from the text boxes and written into the calendars
                ' before they are passed to the edit call.
                calTransTime.SelectedDate = txtTransTime.Text
                calUserTime.SelectedDate = txtUserTime.Text
                calDeleteTime.SelectedDate = txtDeleteTime.Text

                ' Convert.ToInt32 turns the attendance checkbox into 1 when checked and 0 when
                ' unchecked.
                DeviceMan.EditDeviceForWeb(deviceId, DeviceName, IpAddress, CommPwd, Location, SerialNumber, Direction, Convert.ToInt32(chkAttendanceDevice.Checked), calTransTime.SelectedDate, calUserTime.SelectedDate, calDeleteTime.SelectedDate, PingDelay, TimeZoneDiffMins, DupStatus)
                If DupStatus = 1 Then
                    ltlMessage.Text = "Duplicate Serial Number."
                    Exit Sub
                ElseIf DupStatus = 2 Then
                    ltlMessage.Text = "Duplicate Ip Address."
                    Exit Sub
                End If
                ltlMessage.Text = "Device details saved successfully."
                ' Disabling the button after success stops the same save from being submitted
                ' again.
                btnOK.Enabled = False
            Else
                'Delete the device
                DeviceMan.DeleteDevice(deviceId)
                ltlMessage.Text = "Deleted successfully."
                btnOK.Enabled = False
            End If
        Else
            If txtDeviceName.Text = "" Then
                ltlMessage.Text = "Device name cannot be blank"
                Exit Sub
            End If
            DupStatus = 0
            ' Unlike the save path, adding uses the calendars' selected dates directly, without
            ' copying them from the text boxes first.
            DeviceMan.AddDevice(DeviceName, IpAddress, CommPwd, Location, SerialNumber, Direction, Convert.ToInt32(chkAttendanceDevice.Checked), calTransTime.SelectedDate, calUserTime.SelectedDate, calDeleteTime.SelectedDate, PingDelay, TimeZoneDiffMins, deviceId, DupStatus)

            If DupStatus = 1 Then
                ltlMessage.Text = "Error: Duplicate Serial Number."
                Exit Sub
            ElseIf DupStatus = 2 Then
                ltlMessage.Text = "Error: Duplicate Ip Address."
                Exit Sub
            End If
            ltlMessage.Text = "Device details added successfully."
            ' The button is disabled after a successful add, just as it is after a save or delete.
            btnOK.Enabled = False
        End If

    End Sub

End Class
