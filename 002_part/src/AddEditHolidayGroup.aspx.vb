' Adds, edits or deletes a holiday group through the Masters class, using the same
' query-string-driven modes as the other add/edit pages. The first load stores the Code id in
' lblHolidayGroupId and sets the button caption. btnOK_Click reads both back to decide between add
' (id 0), update ("save") and delete. A group loaded with the name "General Holidays" has its
' button and name box disabled, so this page cannot edit or delete it. Deleting can fail for two
' separate reasons, which ErrCode tells apart.
Imports Microsoft.VisualBasic
Imports System.web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports FenreNorLibrary

Partial Class AddEdit_AddEditHolidayGroup
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Rebuilt on each request: from Code on first load and from the label on postback.
    ''' </summary>
    Public HolidayGroupId As Integer
    Public pic As Byte()
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("../HolidayGroups.aspx")
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then
            btnOK.Text = "Add"
            ' Label value 0 marks add mode for btnOK_Click.
            lblHolidayGroupId.Text = 0
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    HolidayGroupId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    HolidayGroupId = 0
                End Try
                lblHolidayGroupId.Text = HolidayGroupId
                If HolidayGroupId <> 0 Then
                    ' Only a missing Command gives Save; a Command present with any value, even
                    ' empty, selects Delete.
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    Dim objMasters As New Masters
                    Dim ds As New Data.DataSet
                    ' The name and description come from the first row of the first table
                    ' returned.
                    objMasters.GetHolidayGroupDetails(HolidayGroupId, ds)
                    txtHolidayGroupName.Text = ds.Tables(0).Rows(0)("HolidayGroupName")
                    txtDescription.Text = ds.Tables(0).Rows(0)("Description")

                    'validation

                    If txtHolidayGroupName.Text = "General Holidays" Then
                        ' The check is an exact, case-sensitive match on the loaded name, so
                        ' "general holidays" is not blocked.
                        ltlMessage.Text = "Cannot edit/delete this default group."
                        ' With the button disabled, no postback from this page reaches btnOK_Click
                        ' for the default group.
                        btnOK.Enabled = False
                        Me.txtHolidayGroupName.Enabled = False
                    End If
                End If

            End If
        End If
    End Sub
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objMasters As New Masters

        Dim ErrCode As Integer

        ' A non-zero id read back here was set by Page_Load from the Code parameter.
        HolidayGroupId = CInt(lblHolidayGroupId.Text)
        If HolidayGroupId <> 0 Then
            If btnOK.Text.ToLower = "save" Then
                If txtHolidayGroupName.Text = "" Then
                    ltlMessage.Text = " Holiday Group  Name cannot be blank."
                    Exit Sub
                End If

                ' Apostrophes are stripped and each '#' becomes "@123456", e.g. "Zone#1" is sent
                ' as "Zone@1234561"; ErrCode 1 reports a duplicate name.
                objMasters.AddEditHolidayGroup(txtHolidayGroupName.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), HolidayGroupId, ErrCode)
                If ErrCode = 1 Then
                    ltlMessage.Text = "Duplicate Holiday Group Name."
                    Exit Sub
                Else
                    ltlMessage.Text = "Holiday Group details saved successfully."
                    ' Disabling the button prevents resubmitting the same update.
                    btnOK.Enabled = False
                End If
            Else
                ' Two failure codes: 1 means records use this group, and 2 means holidays are
                ' still assigned to it; any other value is treated as deleted.
                objMasters.DeleteHolidayGroup(HolidayGroupId, ErrCode)
                If ErrCode = 1 Then
                    ltlMessage.Text = "Records with this Holiday Group exist. Unable to delete."
                ElseIf ErrCode = 2 Then
                    ltlMessage.Text = "Holidays in this Holiday Group exist. Unable to delete."
                Else
                    ltlMessage.Text = "Holiday Group  Type deleted successfully."
                    btnOK.Enabled = False
                End If
            End If
        Else
            If txtHolidayGroupName.Text = "" Then
                ltlMessage.Text = " Holiday Group  Name cannot be blank."
                Exit Sub
            End If
            ' ErrCode starts at 0 for the add call, which passes id 0 with the same cleaned name
            ' and description.
            ErrCode = 0
            objMasters.AddEditHolidayGroup(txtHolidayGroupName.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), HolidayGroupId, ErrCode)
            If ErrCode = 1 Then
                ltlMessage.Text = "Error: Duplicate Holiday Group."
                Exit Sub
            Else
                ltlMessage.Text = "Holiday Group details added successfully."
                ' Once added, the button stays disabled, so a second click cannot create a
                ' duplicate from this page.
                btnOK.Enabled = False

            End If
        End If


    End Sub


End Class
