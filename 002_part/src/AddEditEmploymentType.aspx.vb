' Adds, edits or deletes one employment type through the Masters class, choosing the mode from the
' query string on the first load. On that first load the id from Code is written into
' lblEmploymentTypeId and the button caption is set to Add, Save or Delete. Both survive the
' postback as control state, so btnOK_Click rebuilds the mode from them. An id of 0 means add, and
' a non-zero id with the "save" caption means update. Any other non-zero case deletes.
Imports Microsoft.VisualBasic
Imports System.web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports FenreNorLibrary

Partial Class AddEdit_AddEditEmploymentType
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Set from the query string on first load and from the label on postback, because the page
    ''' object is created anew for each request.
    ''' </summary>
    Public EmploymentTypeId As Integer
    Public pic As Byte()
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("../EmploymentTypes.aspx")
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then
            btnOK.Text = "Add"
            ' A label value of 0 is the add-mode marker that btnOK_Click later reads back.
            lblEmploymentTypeId.Text = 0
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    EmploymentTypeId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    EmploymentTypeId = 0
                End Try
                lblEmploymentTypeId.Text = EmploymentTypeId
                If EmploymentTypeId <> 0 Then
                    ' Only a missing Command gives Save; any Command value, even an empty one,
                    ' selects Delete.
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If

                    Dim objMasters As New Masters
                    Dim ds As New Data.DataSet
                    ' The form fields are taken from the first row of the first table that this
                    ' call fills.
                    objMasters.GetEmploymentTypeDetails(EmploymentTypeId, ds)
                    txtEmploymentType.Text = ds.Tables(0).Rows(0)("EmploymentType")
                    txtDescription.Text = ds.Tables(0).Rows(0)("Description")
                End If

            End If
        End If
    End Sub
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objMasters As New Masters

        Dim ErrCode As Integer

        ' The id comes back from the label's posted state rather than the query string.
        EmploymentTypeId = CInt(lblEmploymentTypeId.Text)
        If EmploymentTypeId <> 0 Then
            If btnOK.Text.ToLower = "save" Then
                If txtEmploymentType.Text = "" Then
                    ltlMessage.Text = " EmploymentType Name cannot be blank."
                    Exit Sub
                End If

                ' Apostrophes are removed and every '#' becomes "@123456", so "Part#Time's" is
                ' passed as "Part@123456Times"; ErrCode 1 means the name is a duplicate.
                objMasters.AddEditEmploymentType(txtEmploymentType.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), EmploymentTypeId, ErrCode)
                If ErrCode = 1 Then
                    ltlMessage.Text = "Duplicate Employment Type."
                    Exit Sub
                Else
                    ltlMessage.Text = "Employment Type details saved successfully."
                    ' Disabling the button stops the same save from being submitted again from
                    ' this page.
                    btnOK.Enabled = False
                End If
            Else
                ' ErrCode 1 means other records still use this type, and the type is kept.
                objMasters.DeleteEmploymentType(EmploymentTypeId, ErrCode)
                If ErrCode = 1 Then
                    ltlMessage.Text = "Records with this Employment Type exist. Unable to delete."
                Else
                    ltlMessage.Text = "Employment Type deleted successfully."
                    btnOK.Enabled = False
                End If
            End If
        Else
            If txtEmploymentType.Text = "" Then
                ltlMessage.Text = " EmploymentType Name cannot be blank."
                Exit Sub
            End If
            ' ErrCode is cleared before the add call, which passes id 0 and the same cleaned text
            ' as the edit branch.
            ErrCode = 0
            objMasters.AddEditEmploymentType(txtEmploymentType.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), EmploymentTypeId, ErrCode)
            If ErrCode = 1 Then
                ltlMessage.Text = "Error: Duplicate Employment Type."
                Exit Sub
            Else
                ltlMessage.Text = "Employment Type details added successfully."
                btnOK.Enabled = False

            End If
        End If


    End Sub


End Class
