Imports FenreNorLibrary
Imports System.Globalization

Partial Class AddEdit_AddEditPunchRecord
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilt from lblLogId on every click; 0 means a new punch record.
    ''' </summary>
    Public LogId As Integer


    ''' <summary>
    ''' When the page was opened from an employee's punch list, the return link carries that
    ''' employee and the list's date range and log-type filters back.
    ''' </summary>
    Protected Sub btnBack_Click(sender As Object, e As System.EventArgs) Handles btnBack.Click
        If Request.QueryString("EmployeeId") Is Nothing Then
            Response.Redirect("~/PunchRecords.aspx")
        Else
            Response.Redirect("~/AddEdit/employee/EmployeePunchRecords.aspx?EmployeeId=" + Request.QueryString("EmployeeId") + "&EmpPunchFromDate=" + Request.QueryString("EmpPunchFromDate") + "&EmpPunchToDate=" + Request.QueryString("EmpPunchToDate") + "&EmpPunchLogType=" + Request.QueryString("EmpPunchLogType"))
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            btnOK.Text = "Add"
            lblLogId.Text = 0
            Dim objEmployee As DeviceManagement = New DeviceManagement()
            Dim dtsDeviceList As System.Data.DataSet = New System.Data.DataSet
            ' The device list is bound before the edit branch so that SelectedValue below can
            ' match an existing item.
            objEmployee.GetDeviceList(dtsDeviceList)
            drpDeviceName.DataSource = dtsDeviceList
            drpDeviceName.DataTextField = "DeviceName"
            drpDeviceName.DataValueField = "DeviceId"
            drpDeviceName.DataBind()
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    ' A non-numeric Code becomes 0 and the page stays in add mode.
                    LogId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    LogId = 0
                End Try

                lblLogId.Text = LogId
                If LogId <> 0 Then
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If
                    Dim dtsUser As System.Data.DataSet = New System.Data.DataSet
                    objEmployee.GetDeviceLogDetails(dtsUser, LogId)
                    ' Only the first row is read; a log id with no row raises an error here.
                    lblUserId.Text = dtsUser.Tables(0).Rows(0).Item("UserId")
                    drpDeviceName.SelectedValue = dtsUser.Tables(0).Rows(0).Item("DeviceId")
                    calLogeDate.SelectedDate = dtsUser.Tables(0).Rows(0).Item("LogDate")
                    txtCode.Text = dtsUser.Tables(0).Rows(0).Item("FunctionCode")
                    ' Makes the calendar open on the month of the loaded log date rather than the
                    ' current month.
                    calLogeDate.DateFirstMonth = calLogeDate.SelectedDate
                End If
            Else
                ' With no Code but an EmployeeId, a new punch for that employee is prepared, dated
                ' now; if the lookup fails, the user id falls back to 0.
                If Not Request.QueryString("EmployeeId") Is Nothing Then
                    calLogeDate.SelectedDate = Date.Now
                    Try
                        Dim objEmployee2 As EmployeeManagement = New EmployeeManagement()
                        Dim dtsEmp As DataSet = New DataSet
                        Dim intId As Integer = 0
                        objEmployee2.GetEmployeeDetails(CInt(Request.QueryString("EmployeeId")), dtsEmp, intId)
                        lblUserId.Text = dtsEmp.Tables(0).Rows(0).Item("EmployeeId")
                    Catch ex As Exception
                        lblUserId.Text = 0
                    End Try

                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' The attendance-freeze check runs before any add, edit or delete, so no change is made for a
    ''' frozen day.
    ''' </summary>
    Protected Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Dim objMaster As Masters = New Masters()
        Dim intCode As Integer = 0
        Dim intIsAttFreezed As Integer = 0
        ' The date goes to the check as a yyyy-MM-dd string; a result of 1 means frozen.
        objMaster.CheckIsFreezed(calLogeDate.SelectedDate.ToString("yyyy-MM-dd"), intIsAttFreezed)
        If intIsAttFreezed = 1 Then
            ltlMessage.Text = "Can't add/edit punch record for the day " + calLogeDate.SelectedDate.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) + " as attendance is already freezed."
            Exit Sub
        End If
        ' Values 0 and nonzero choose add versus edit/delete, as in Page_Load.
        LogId = CInt(lblLogId.Text)
        Dim objEmployee As EmployeeManagement = New EmployeeManagement()
        If LogId <> 0 Then
            If Me.btnOK.Text.ToLower = "save" Then
                ' The user id is passed as label text; the acting user comes from Session, where a
                ' missing value converts to 0 under CInt.
                objEmployee.EditEmployeePunchRecord(LogId, CInt(drpDeviceName.SelectedValue), lblUserId.Text, calLogeDate.SelectedDate, txtCode.Text.Replace("'", "").Replace("#", "@123456"), intCode, CInt(Session("SystemUserId")))
                ' Only code 1 is reported as a duplicate.
                If intCode = 1 Then
                    ltlMessage.Text = "Duplicate Punch record."
                    Exit Sub
                End If
                ltlMessage.Text = "Punch details saved successfully."
                btnOK.Enabled = False
            Else
                objEmployee.DeleteEmployeePunchRecord(LogId, intCode, CInt(Session("SystemUserId")))
                ltlMessage.Text = "Record deleted successfully."
                btnOK.Enabled = False
            End If
        Else
            intCode = 0
            ' LogId is 0 here; the current time is passed as a separate date argument from the
            ' selected log date.
            objEmployee.AddEmployeePunchRecord(lblUserId.Text, CInt(drpDeviceName.SelectedValue), calLogeDate.SelectedDate, txtCode.Text.Replace("'", "").Replace("#", "@123456"), Date.Now, 1, LogId, intCode, CInt(Session("SystemUserId")))
            If intCode = 1 Then
                ltlMessage.Text = "Error: Duplicate Record."
                Exit Sub
            End If
            ltlMessage.Text = "Punch details added successfully."
            ' Disabling OK prevents adding the same punch twice.
            btnOK.Enabled = False
        End If
    End Sub
End Class
