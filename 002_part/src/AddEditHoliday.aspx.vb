Imports FenreNorLibrary

Partial Class AddEdit_AddEditHoliday
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Reset to 0 on every request; btnOK_Click reloads it from lblHolidayId, where 0 means add
    ''' mode and any other value is the holiday being edited or deleted.
    ''' </summary>
    Public HolidayId As Integer

    Protected Sub btnBack_Click(sender As Object, e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("~/Holidays.aspx")
    End Sub

    ''' <summary>
    ''' The branch is picked from state set in Page_Load: a nonzero id with button text "Save"
    ''' updates, a nonzero id with any other text ("Delete") deletes, and id 0 adds.
    ''' </summary>
    Protected Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Dim objHoliday As Masters = New Masters()
        ' The label carries the id across postbacks; Page_Load always writes a whole number into
        ' it, so CInt does not fail here.
        HolidayId = CInt(lblHolidayId.Text)
        Dim intHolidayId As Integer = 0
        Dim intCode As Integer = 0
        If HolidayId <> 0 Then
            ' Lower-casing lets the "Save" caption set in Page_Load match.
            If Me.btnOK.Text.ToLower = "save" Then
                If txtHolidayName.Text = "" Then
                    ltlMessage.Text = "Please mention Holiday name."
                    Exit Sub
                End If
                If drpHolidayGroup.Text.Trim = "" Then
                    ltlMessage.Text = "Select Holiday Group."
                    Exit Sub
                End If
                Try
                    ' Single quotes are stripped from the name and "#" replaced before the call,
                    ' and the date goes through a string round trip that zeroes its time part;
                    ' intCode is read afterwards as the outcome.
                    objHoliday.AddEditHoliday(txtHolidayName.Text.Replace("'", "").Replace("#", "@123456"), CDate(CDate(txtHolidayDate.Text).ToString("yyyyy-MM-dd 00:00:00")), drpHolidayGroup.SelectedValue.ToString, HolidayId, intCode)
                Catch ex As Exception
                    ltlMessage.Text = ex.Message
                    Exit Sub
                End Try
                ' Only code 1 is treated as a duplicate; any other value counts as success.
                If intCode = 1 Then
                    ltlMessage.Text = "Duplicate Holiday."
                    Exit Sub
                End If
                ltlMessage.Text = "Holiday details saved successfully."
                ' Disabling OK stops the same save being submitted twice from this page.
                btnOK.Enabled = False
            Else
                ' No further prompt here; the confirmation text was already shown by Page_Load
                ' when the Command parameter was present.
                objHoliday.DeleteHoliday(HolidayId)
                ltlMessage.Text = "Holiday deleted successfully."
                btnOK.Enabled = False
            End If
        Else
            If txtHolidayName.Text = "" Then
                ltlMessage.Text = "Please mention Holiday name."
                Exit Sub
            End If
            If drpHolidayGroup.Text.Trim = "" Then
                ltlMessage.Text = "Select Holiday Group."
                Exit Sub
            End If
            Try
                ' The date is parsed on its own first, so bad input shows "Invalid Date" instead
                ' of the exception text from the library call below.
                Dim dtHoliday As Date = CDate(txtHolidayDate.Text)
            Catch ex As Exception
                ltlMessage.Text = "Invalid Date"
                Exit Sub
            End Try
            Try
                ' HolidayId is 0 in this branch, so the same AddEditHoliday call is used for
                ' adding.
                objHoliday.AddEditHoliday(txtHolidayName.Text.Replace("'", "").Replace("#", "@123456"), CDate(CDate(txtHolidayDate.Text).ToString("yyyyy-MM-dd 00:00:00")), drpHolidayGroup.SelectedValue.ToString, HolidayId, intCode)
            Catch ex As Exception
                ltlMessage.Text = ex.Message
                Exit Sub
            End Try
            If intCode = 1 Then
                ltlMessage.Text = "Duplicate Holiday."
                Exit Sub
            End If
            ltlMessage.Text = "Holiday details added successfully."
            btnOK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' If the query returns no groups, the dropdown stays unbound and the group check in
    ''' btnOK_Click blocks saving.
    ''' </summary>
    Public Sub LoadComboBox()
        Dim objMasters As Masters = New Masters
        Dim dataSet1 As DataSet = New DataSet
        objMasters.GetHolidayGroups(dataSet1, True)
        If (dataSet1.Tables(0).Rows.Count > 0) Then
            Me.drpHolidayGroup.DataTextField = "HolidayGroupName"
            Me.drpHolidayGroup.DataValueField = "HolidayGroupId"
            Me.drpHolidayGroup.DataSource = dataSet1.Tables(0)
            Me.drpHolidayGroup.DataBind()
            ' Defaults to the first group so a new holiday always has one selected.
            Me.drpHolidayGroup.SelectedIndex = 0
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' Must run before the edit branch below, because setting drpHolidayGroup.SelectedValue
            ' needs the list already bound.
            LoadComboBox()
            btnOK.Text = "Add"
            lblHolidayId.Text = 0
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    ' A non-numeric Code falls back to 0, which leaves the page in add mode.
                    HolidayId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    HolidayId = 0
                End Try

                lblHolidayId.Text = HolidayId
                If HolidayId <> 0 Then
                    ' Any value of Command, whatever its content, switches the page to delete
                    ' mode.
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If
                    Dim objHoliday As Masters = New Masters()
                    Dim dtsHoliday As System.Data.DataSet = New System.Data.DataSet
                    objHoliday.GetHolidayDetails(HolidayId, dtsHoliday)
                    ' Row 0 is read directly, so an id with no matching holiday raises an error
                    ' here.
                    txtHolidayName.Text = dtsHoliday.Tables(0).Rows(0).Item("Holiday")
                    ' Invariant culture keeps the month abbreviation the same whatever the
                    ' server's culture.
                    txtHolidayDate.Text = CDate(dtsHoliday.Tables(0).Rows(0).Item("HolidayDate")).ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    drpHolidayGroup.SelectedValue = dtsHoliday.Tables(0).Rows(0).Item("HolidayGroupId")
                Else
                End If
            Else
            End If
        End If
    End Sub

End Class
