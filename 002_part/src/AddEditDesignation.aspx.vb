Imports FenreNorLibrary

Public Class AddEdit_AddEditDesignation
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public DesignationId As Integer

    ''' <summary>
    ''' Sends the user back to the designation list; this button does nothing else.
    ''' </summary>
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("../Designations.aspx")
    End Sub

    ''' <summary>
    ''' Runs only on the first request and picks the mode from the query string. With no Code the
    ''' page is in Add mode with id 0. A nonzero Code with no Command gives Save (edit), and a
    ''' nonzero Code with any Command gives Delete. A Code that cannot convert to Integer falls back
    ''' to 0, so the page stays in Add mode.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            btnOK.Text = "Add"
            lblDesignationId.Text = 0
            If Request.QueryString("Code") Is Nothing = False Then
                Try
                    DesignationId = Request.QueryString("Code")
                Catch ex As Exception
                    DesignationId = 0
                End Try
                ' The public field is rebuilt with each request, so the id is kept in this label
                ' for btnOK_Click to read back after postback.
                lblDesignationId.Text = DesignationId
                If DesignationId <> 0 Then
                    If Request.QueryString("Command") Is Nothing = True Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    Dim D As New Masters
                    Dim DS As DataSet
                    DS = New DataSet
                    D.GetDesignationDetails(DesignationId, DS)
                    ' Only the first row of the first table is read, and its three columns fill
                    ' the inputs for both the edit and delete views.
                    txtDesignation.Text = DS.Tables(0).Rows(0)("Designation")
                    txtGrade.Text = DS.Tables(0).Rows(0)("Grade")
                    txtDescription.Text = DS.Tables(0).Rows(0)("Description")

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Picks the action from the label's id and the caption set in Page_Load. A nonzero id with
    ''' "save" updates, a nonzero id with any other caption deletes, and id 0 adds.
    ''' </summary>
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim D As New Masters
        DesignationId = lblDesignationId.Text

        If DesignationId <> 0 Then
            If btnOK.Text.ToLower = "save" Then
                If txtDesignation.Text = "" Then
                    ltlMessage.Text = " Designation Name cannot be blank."
                    Exit Sub
                End If

                ' Assigning the text to an Integer throws when it cannot convert, which is how a
                ' non-numeric grade is rejected. For example "12" passes and "A1" shows the
                ' message; the converted value itself is not used.
                Try
                    Dim ss As Integer
                    ss = txtGrade.Text
                Catch ex As Exception
                    ltlMessage.Text = " Grade should be a number."
                    Exit Sub
                End Try

                Dim flag As Integer
                ' Apostrophes are removed and each '#' is replaced by the fixed text before
                ' sending. AddEditDesignation sets flag, and 1 means the name already exists.
                D.AddEditDesignation(txtDesignation.Text.Replace("'", "").Replace("#", "@123456"), txtGrade.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), DesignationId, flag)
                If flag = 1 Then
                    ltlMessage.Text = "Duplicate Designation."
                Else
                    ltlMessage.Text = "Designation details saved successfully."
                    ' Disabling the button after success stops the same change from being
                    ' submitted again.
                    btnOK.Enabled = False
                End If
            Else
                Dim flag As Integer
                ' A flag of 1 means other records still use this designation, so the page reports
                ' that the delete did not happen.
                D.DeleteDesignation(DesignationId, flag)
                If flag = 1 Then
                    ltlMessage.Text = "Records with this Designation exist. Unable to delete."
                Else
                    ltlMessage.Text = "Designation deleted successfully."
                    btnOK.Enabled = False
                End If
            End If
        Else
            'Add
            If txtDesignation.Text = "" Then
                ltlMessage.Text = " Designation Name cannot be blank."
                Exit Sub
            End If

            Try
                Dim ss As Integer
                ss = txtGrade.Text
            Catch ex As Exception
                ltlMessage.Text = " Grade should be a number."
                Exit Sub
            End Try

            Dim flag As Integer = 0
            ' This is the same call as the save path, made here with DesignationId 0.
            D.AddEditDesignation(txtDesignation.Text.Replace("'", "").Replace("#", "@123456"), txtGrade.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), DesignationId, flag)
            If flag = 1 Then
                ltlMessage.Text = "Error: Duplicate Designation."
            Else
                ltlMessage.Text = "Designation details added successfully."
                btnOK.Enabled = False
            End If
        End If

    End Sub
End Class
