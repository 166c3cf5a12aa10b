Imports System

Imports System.Web
Imports System.Web.UI
Imports Microsoft.VisualBasic

Partial Public Class AddEdit_AddEditODRecords
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Holds the OD record id for the current request only. It is read from the query string on the
    ''' first load and from lblODRecordIdId on postback. A value of 0, which is what Nothing means
    ''' for an Integer, selects the add path.
    ''' </summary>
    Public odId As Integer

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Returns to the OD records list one folder up, without saving anything.
        Response.Redirect("../ODRecords.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            btnOK.Text = "Add"
            ' Starts the hidden id at 0 so a postback with no Code in the query string is handled
            ' as an add.
            lblODRecordIdId.Text = 0
            If (Not Request.QueryString("Code") Is Nothing) Then

                Try
                    ' A Code that is not numeric falls to the Catch and becomes 0, so the page
                    ' stays in add mode but no employee id is set.
                    odId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    odId = Nothing
                End Try
                lblODRecordIdId.Text = odId
                If Not odId = Nothing Then
                    ' Any Command value, whatever its text, switches the page to delete
                    ' confirmation; without Command an existing record is opened for editing.
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    'Fill the OD details
                    Dim ds As New DataSet
                    Dim objEmployeeManagement As New RealBioLibrary.EmployeeManagement
                    objEmployeeManagement.GetEmployeeOnDutyDetails(ds, odId)
                    ' With no table or no row, the OK button is disabled so a missing id cannot be
                    ' saved or deleted.
                    If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
                        ltlMessage.Text = "Record does not exist."
                        btnOK.Enabled = False
                        Exit Sub
                    End If
                    calfromDate.SelectedDate = CDate(ds.Tables(0).Rows(0).Item("FromDate"))
                    calToDate.SelectedDate = CDate(ds.Tables(0).Rows(0).Item("ToDate"))
                    calInTime.SelectedDate = CDate(ds.Tables(0).Rows(0).Item("InTime"))
                    calOutTime.SelectedDate = CDate(ds.Tables(0).Rows(0).Item("OutTime"))
                    drpOnDutyStatus.Text = CStr(ds.Tables(0).Rows(0).Item("Status"))
                    calApprovedDate.SelectedDate = CDate(ds.Tables(0).Rows(0).Item("Approveddate"))
                    txtApprovedBy.Text = CStr(ds.Tables(0).Rows(0).Item("ApprovedBy"))
                    txtReason.Text = CStr(ds.Tables(0).Rows(0).Item("Reason"))
                    txtRemark.Text = CStr(ds.Tables(0).Rows(0).Item("Remark"))
                    lblEmployeeId.Text = CStr(ds.Tables(0).Rows(0).Item("EmployeeId"))
                    ' Makes each calendar open on the month of its loaded date instead of the
                    ' current month.
                    calfromDate.DateFirstMonth = calfromDate.SelectedDate
                    calToDate.DateFirstMonth = calToDate.SelectedDate
                    ' Year 1900 marks a record with no approval date, so the approval calendar is
                    ' left on its default month.
                    If calApprovedDate.SelectedDate.Year <> 1900 Then
                        calApprovedDate.DateFirstMonth = calApprovedDate.SelectedDate
                    End If
                    If txtApprovedDate.Text = "1900-01-01" Then
                        txtApprovedDate.Text = ""
                    End If

                End If

            Else
                'Add a new OD Record

                Dim employeeId As String

                Try
                    ' CInt only checks that Id is an integer; the label keeps the raw query string
                    ' text, or becomes blank if the conversion fails.
                    employeeId = CInt(Request.QueryString("Id"))
                    lblEmployeeId.Text = Request.QueryString("Id")
                Catch ex As Exception
                    lblEmployeeId.Text = ""
                End Try
            End If
        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Rejects a range that runs backwards before any freeze check is made.
        If calfromDate.SelectedDate > calToDate.SelectedDate Then
            ltlMessage.Text = "From date of OD record cannot be greater than To Date."
            Exit Sub
        Else
            'Check if Attendance is not freezed
            Dim dateStart As Date = calfromDate.SelectedDate
            Dim dateEnd As Date = calToDate.SelectedDate
            Dim isFreezed As Integer = 0
            Dim MastersManagement As New RealBioLibrary.Masters
            ' Checks every day from the From date to the To date, both included. For 1 to 3 Mar
            ' that is three checks, and the loop stops at the first frozen day.
            While dateStart <= dateEnd
                MastersManagement.CheckIsFreezed(dateStart.ToString("yyyy-MM-dd"), isFreezed)
                If isFreezed = 1 Then
                    ltlMessage.Text = "Can't add/edit OD record for the day " & dateStart.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " as attendance is already freezed."
                    Exit Sub
                End If
                dateStart = dateStart.AddDays(1)
            End While

            ' The string converts to 1 Jan 1900, the no-approval marker. It is kept only if
            ' reading SelectedDate throws.
            Dim approvedDate As Date = "1900-01-01"
            Try
                approvedDate = calApprovedDate.SelectedDate
            Catch ex As Exception
            End Try

            'Check if to time is greater then in time
            Dim result As Integer = 0
            ' Both times are moved onto today's date so only the time of day is compared. For
            ' example, 09:00 in and 17:30 out gives 510 minutes.
            Dim AddInTime As New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, calInTime.SelectedDate.Hour, calInTime.SelectedDate.Minute, calInTime.SelectedDate.Second)
            Dim AddOutTime As New Date(AddInTime.Year, AddInTime.Month, AddInTime.Day, calOutTime.SelectedDate.Hour, calOutTime.SelectedDate.Minute, calOutTime.SelectedDate.Second)
            Dim diffResult As TimeSpan = AddOutTime - AddInTime
            Dim timeDiff As Integer = CInt(diffResult.TotalMinutes)

            ' An out time past midnight, such as 22:00 in and 02:00 out, gives a negative
            ' difference and is rejected here.
            If timeDiff <= 0 Then
                ltlMessage.Text = "In time must be less than Out time."
                Exit Sub

            End If

            ' Reads the id back from the label because the page object, and so this field, is new
            ' on each postback.
            odId = CInt(lblODRecordIdId.Text)
            Dim objEmployeeManagement As New RealBioLibrary.EmployeeManagement
            If Not odId = Nothing Then
                ' The button caption set in Page_Load picks the action: "save" edits the record,
                ' and any other caption here means Delete.
                If btnOK.Text.ToLower = "save" Then
                    ' Apostrophes are removed and # is replaced by the marker text in every
                    ' free-text field. A result of 1 means the library reported a duplicate.
                    objEmployeeManagement.EditEmployeeOnDutyRecord(odId, CInt(lblEmployeeId.Text), calfromDate.SelectedDate, calToDate.SelectedDate, AddInTime, AddOutTime, timeDiff, txtReason.Text.Replace("'", "").Replace("#", "@123456"), drpOnDutyStatus.SelectedValue, txtApprovedBy.Text.Replace("'", "").Replace("#", "@123456"), approvedDate.ToString("yyyy-MM-dd"), txtRemark.Text.Replace("'", "").Replace("#", "@123456"), result, CInt(Session("SystemUser")))
                    If result = 1 Then
                        ltlMessage.Text = "Duplicate Shift."
                    Else
                        ltlMessage.Text = "Shift details saved successfully."
                        ' Disabling the button stops the same change from being submitted twice.
                        btnOK.Enabled = False
                    End If
                Else
                    ' A result of 1 means the library found no record with this id to delete.
                    objEmployeeManagement.DeleteEmployeeOnDutyRecord(odId, result, CInt(Session("SystemUser")))
                    If result = 1 Then
                        ltlMessage.Text = "Record does not exist. Unable to delete."
                    Else
                        ltlMessage.Text = "OD Deleted successfully."
                        btnOK.Enabled = False
                    End If
                End If
            Else
                result = 0
                ' Same text cleaning as the edit path. odId is passed along with result, and a
                ' result of 1 means a duplicate record.
                objEmployeeManagement.AddEmployeeOnDutyRecord(CInt(lblEmployeeId.Text), calfromDate.SelectedDate, calToDate.SelectedDate, AddInTime, AddOutTime, timeDiff, txtReason.Text.Replace("'", "").Replace("#", "@123456"), drpOnDutyStatus.SelectedValue, txtApprovedBy.Text.Replace("'", "").Replace("#", "@123456"), approvedDate.ToString("yyyy-MM-dd"), txtRemark.Text.Replace("'", "").Replace("#", "@123456"), odId, result, CInt(Session("SystemUser")))
                If result = 1 Then
                    ltlMessage.Text = "Error: Duplicate Record."
                Else
                    ltlMessage.Text = "OD details added successfully."
                    btnOK.Enabled = False
                End If
            End If
        End If

    End Sub
End Class
