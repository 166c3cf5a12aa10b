Imports FenreNorLibrary
Imports FenreNor_Enumerations
Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Public Class _Default1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Signs the user in through EssManagement.Login, which fills ds; an empty first table means no
    ''' matching account. On success the first row's fields are copied into Session, where the other
    ''' pages read them to decide access and filtering.
    ''' </summary>
    Protected Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        Dim objEssManage As New EssManagement()
        Dim ds As New DataSet
        ' Apostrophes are stripped and each # is replaced by @123456 in the user name before it is
        ' sent; the password is passed unchanged.
        objEssManage.Login(txt_UserName.Text.Replace("'", "").Replace("#", "@123456"), txt_Password.Text, ds)
        If ds.Tables(0).Rows.Count = 0 Then
            lblErr.Text = "Invalid Login Details"

        Else
            ' Only an account whose ESSRole is HR Executive may sign in with the Department Head
            ' option; any other role choosing it is refused.
            If ((ds.Tables(0).Rows(0)("ESSRole").ToString() <> "HR Executive") And (rbtn.SelectedValue.ToString() = "Department Head")) Then
                lblErr.Text = "You Don't have Permission to access"
            Else
                Session("DepartmentId") = ds.Tables(0).Rows(0)("DepartmentId")
                Session("CompanyId") = ds.Tables(0).Rows(0)("CompanyId")
                Session("EmpName") = ds.Tables(0).Rows(0)("EmployeeName")
                Session("EmpID") = ds.Tables(0).Rows(0)("EmployeeId")
                Session("ID") = ds.Tables(0).Rows(0)("Id")
                Session("EmpRole") = rbtn.SelectedValue
                Response.Redirect("HomePage.aspx")
            End If
        End If
       
    End Sub
End Class
