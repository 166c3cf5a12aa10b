' Code-behind for a page that adds, edits or deletes one leave type through the Masters class. On
' first load, a "Code" query value picks the mode: zero or an unparsable value means add,
' otherwise the record is loaded for a save, or for a delete when "Command" is also present. The
' id is kept in lblLeaveTypeId and the mode in btnOK's text, so btnOK_Click reads both back on
' postback.
Imports FenreNorLibrary
Partial Class AddEdit_AddEditLeaveType
    Inherits System.Web.UI.Page
    Public LeaveTypeId As Integer

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("../LeaveTypes.aspx")
    End Sub

    ''' <summary>
    ''' Runs setup only on the first request, so a postback keeps the user's edited field values.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            btnOK.Text = "Add"
            lblLeaveTypeId.Text = CStr(0)
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    ' A non-numeric Code makes CInt throw, so the id falls back to 0 and the page
                    ' stays in add mode; for example, ?Code=abc gives an add form.
                    LeaveTypeId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    LeaveTypeId = 0
                End Try
                lblLeaveTypeId.Text = CStr(LeaveTypeId)
                If LeaveTypeId <> 0 Then
                    ' Any Command value, whatever its content, switches to delete mode; for
                    ' example, ?Code=7&Command=x shows "Delete".
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If
                    Dim lt As New Masters
                    Dim ds As New DataSet
                    lt.GetLeaveTypeDetails(LeaveTypeId, ds)
                    ' Reads row 0 of the first table returned by GetLeaveTypeDetails.
                    txtCode.Text = CStr(ds.Tables(0).Rows(0)("LeaveTypeCode"))
                    txtLeaveType.Text = CStr(ds.Tables(0).Rows(0)("LeaveType"))
                    txtYearlyLimit.Text = CStr(ds.Tables(0).Rows(0)("YearlyLimit"))
                    txtCarryForwardLimit.Text = CStr(ds.Tables(0).Rows(0)("CarryForwardLimit"))
                    ' The paid flag is stored as a number, and any nonzero value checks the box.
                    chkBxPaidLeave.Checked = CInt(ds.Tables(0).Rows(0)("IsPaidLeave")) <> 0
                    txtDescription.Text = CStr(ds.Tables(0).Rows(0)("Description"))
                End If
            End If
        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim lt As New Masters
        Dim ireturn As Integer
        ' The public field starts fresh on each request, so the id is read back from the label set
        ' at first load.
        LeaveTypeId = CInt(lblLeaveTypeId.Text)

        Dim YearlyLimit As Integer = 0
        Dim CarryForwardLimit As Integer = 0
        ' Both limits are parsed before the mode branch, so a delete also needs numeric values in
        ' these boxes.
        If Not Integer.TryParse(txtCarryForwardLimit.Text.Trim, CarryForwardLimit) Then
            ltlMessage.Text = "Carry Forward Limit must be a Number."
            Exit Sub
        End If
        If Not Integer.TryParse(txtYearlyLimit.Text.Trim, YearlyLimit) Then
            ltlMessage.Text = "Yearly Limit must be a Number."
            Exit Sub
        End If
        If LeaveTypeId <> 0 Then
            ' The button text set in Page_Load decides whether to save or delete.
            If btnOK.Text.ToLower = "save" Then
                If txtLeaveType.Text = "" Then
                    ltlMessage.Text = "LeaveType Name cannot be blank."
                    Exit Sub
                End If
                If txtCode.Text = "" Then
                    ltlMessage.Text = "LeaveType Code cannot be blank"
                    Exit Sub
                End If

                ' Each text has apostrophes removed and "#" replaced by "@123456" before it is
                ' passed on, and ireturn returns the outcome.
                lt.AddEditLeaveType(txtLeaveType.Text.Replace("'", "").Replace("#", "@123456"), _
                                     txtCode.Text.Replace("'", "").Replace("#", "@123456"), _
                                     txtDescription.Text.Replace("'", "").Replace("#", "@123456"), _
                                     CarryForwardLimit, YearlyLimit, _
                                     chkBxPaidLeave.Checked, LeaveTypeId, ireturn)
                ' A returned 1 is reported as a duplicate; any other value counts as success.
                If ireturn = 1 Then
                    ltlMessage.Text = "Duplicate Leave Type."
                    Exit Sub
                Else
                    ltlMessage.Text = "Leave Type details saved successfully."
                    ' Disabling the button after success prevents a second submit from the same
                    ' page.
                    btnOK.Enabled = False
                End If
            Else
                lt.DeleteLeaveType(LeaveTypeId, ireturn)
                ' A returned 1 means the delete was refused because records still use this leave
                ' type.
                If ireturn = 1 Then
                    ltlMessage.Text = "Records with this Leave Type exist. Unable to delete."
                    Exit Sub
                Else
                    ltlMessage.Text = "Leave Type deleted successfully."
                    btnOK.Enabled = False
                End If
            End If
        Else
            If txtLeaveType.Text = "" Then
                ltlMessage.Text = "LeaveType Name cannot be blank."
                Exit Sub
            End If
            If txtCode.Text = "" Then
                ltlMessage.Text = "LeaveType Code cannot be blank"
                Exit Sub
            End If
            ' ireturn is reset before the add call, and a returned 1 is again treated as a
            ' duplicate.
            ireturn = 0
            lt.AddEditLeaveType(txtLeaveType.Text.Replace("'", "").Replace("#", "@123456"), _
                                 txtCode.Text.Replace("'", "").Replace("#", "@123456"), _
                                 txtDescription.Text.Replace("'", "").Replace("#", "@123456"), _
                                 CarryForwardLimit, YearlyLimit, _
                                 chkBxPaidLeave.Checked, LeaveTypeId, ireturn)
            If ireturn = 1 Then
                ltlMessage.Text = "Error: Duplicate Leave Type."
                Exit Sub
            Else
                ltlMessage.Text = "Leave Type details added successfully."
                btnOK.Enabled = False
            End If
        End If
    End Sub
End Class
