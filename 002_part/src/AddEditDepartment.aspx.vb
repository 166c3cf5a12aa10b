Imports FenreNorLibrary
Imports System.Web.UI

Partial Public Class AddEdit_AddEditDepartment
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Only a nonzero id in lblDepartmentId switches the page from adding to editing or deleting,
    ''' since this field starts at 0 on every request. Page_Load and btnOK_Click each reload it from
    ''' the query string or the label.
    ''' </summary>
    Public DepartmentId As Integer
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The dropdown and the form fields are filled only on the first request, so a postback
        ' keeps what the user selected or typed.
        If Not IsPostBack Then
            Dim objMasters As FenreNorLibrary.Masters = New FenreNorLibrary.Masters()
            Dim objDataSet As DataSet
            ' objDataSet is declared without a value, so GetCompanies has to supply it; the
            ' companies are looked up for the user stored in Session("SystemUserId").
            objMasters.GetCompanies(objDataSet, Session("SystemUserId"))
            drpCompany.DataSource = objDataSet
            drpCompany.DataValueField = "CompanyId"
            drpCompany.DataTextField = "CompanyName"
            drpCompany.DataBind()
            btnOK.Text = "Add"
            ' The page starts in add mode, with id 0 and an "Add" caption, until a Code query
            ' value says otherwise.
            lblDepartmentId.Text = 0
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    ' A Code that does not convert to an integer, for example "abc", falls back to
                    ' 0, which keeps the page in add mode.
                    DepartmentId = Request.QueryString("Code")
                Catch ex As Exception
                    DepartmentId = 0
                End Try
                lblDepartmentId.Text = DepartmentId
                If lblDepartmentId.Text <> 0 Then
                    ' Any Command value selects delete mode, whatever it contains, and no Command
                    ' selects save mode. The button caption set here is what btnOK_Click later
                    ' reads to pick the action.
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If
                    Dim objChart As DataSet = New DataSet()
                    objMasters.GetDepartmentDetails(DepartmentId, objChart)
                    ' Only the first row of the first table is used; its values fill the boxes so
                    ' the user can edit them or see what is about to be deleted.
                    txtDepartmentName.Text = objChart.Tables(0).Rows(0)("DepartmentName")
                    txtDescription.Text = objChart.Tables(0).Rows(0)("Description")
                    txtCode.Text = objChart.Tables(0).Rows(0)("Code")
                    txtGrade.Text = objChart.Tables(0).Rows(0)("Grade")
                    drpCompany.SelectedValue = objChart.Tables(0).Rows(0)("CompanyId")
                End If
            End If
        End If
    End Sub

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("~/Departments.aspx")
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objMasters As Masters = New Masters()
        ' The id is read back from the label because the field does not survive the postback; 0
        ' means add mode.
        DepartmentId = lblDepartmentId.Text
        Dim error1 As Integer
        If DepartmentId <> 0 Then ' Edit Mode
            If txtDepartmentName.Text.Trim = "" Then
                ltlMessage.Text = "Department Name cannot be Blank"
                Exit Sub
            End If
            ' The caption "Save" chosen in Page_Load leads to an update; any other caption here
            ' leads to a delete.
            If btnOK.Text.ToLower = "save" Then
                Dim sortOrder As Integer
                Try
                    ' The conversion only validates the grade: "5" passes, while "five" shows the
                    ' message and stops. The original text is what gets saved.
                    sortOrder = txtGrade.Text
                Catch ex As Exception
                    ltlMessage.Text = "Sort Order shall be a number."
                    Exit Sub
                End Try
                Try
                    ' Apostrophes are removed and each "#" is replaced with "@123456" in the name
                    ' and description; the code and grade are sent as typed. An error1 of 1 is
                    ' reported as a duplicate name.
                    objMasters.AddEditDepartment(drpCompany.SelectedValue, txtDepartmentName.Text.Replace("'", "").Replace("#", "@123456"), txtGrade.Text, txtCode.Text, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), DepartmentId, error1)
                Catch ex As Exception
                    ltlMessage.Text = ex.Message
                    Exit Sub
                End Try
                If error1 = 1 Then
                    ltlMessage.Text = "Duplicate Department name."
                    Exit Sub
                End If
                ltlMessage.Text = "Department details saved successfully."
                btnOK.Enabled = False
            Else
                ' An error1 of 1 is reported as records still using this department, and the
                ' department is then not removed.
                objMasters.DeleteDepartment(DepartmentId, error1)
                If error1 = 1 Then
                    ltlMessage.Text = "Records with this Department exist. Unable to delete."
                Else
                    ltlMessage.Text = "Department deleted successfully."
                    btnOK.Enabled = False
                End If
            End If

        Else ' Add Mode
            If txtDepartmentName.Text.Trim = "" Then
                ltlMessage.Text = "Department Name cannot be Blank"
                Exit Sub
            End If
            Dim sortOrder As Integer
            Try
                sortOrder = txtGrade.Text
            Catch ex As Exception
                ltlMessage.Text = "Sort Order shall be a number."
                Exit Sub
            End Try
            ' DepartmentId is 0 here, the same value Page_Load uses to mark add mode.
            error1 = 0
            Try
                objMasters.AddEditDepartment(drpCompany.SelectedValue, txtDepartmentName.Text.Replace("'", "").Replace("#", "@123456"), txtGrade.Text, txtCode.Text, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), DepartmentId, error1)
            Catch ex As Exception
                ltlMessage.Text = ex.Message
                Exit Sub
            End Try
            If error1 = 1 Then
                ltlMessage.Text = "Error: Duplicate Department name."
                Exit Sub
            End If
            ltlMessage.Text = "Department details added successfully."
            btnOK.Enabled = False
        End If
    End Sub

End Class
