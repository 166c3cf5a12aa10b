' On the first request of a page using this master, greets the signed-in employee and sets up the
' company and department dropdowns and the menu rows from the session. A "Normal User" gets locked
' dropdowns, the session department and the personal menu rows. Any other role gets the
' departments returned for its access and company, plus the management rows. Each fill method
' loads an EssManagement query into a DataSet, binds its first table or adds a "No Data Found"
' item, then selects the session's value.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports FenreNorLibrary
Imports System.Data

Partial Public Class HeaderFooter
    Inherits System.Web.UI.MasterPage
    ''' <summary>
    ''' Set only during first-load setup and not kept across postbacks.
    ''' </summary>
    Dim strEmpId As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Postbacks run none of this setup.
        If Not (Page.IsPostBack) Then
            ' Without EmpID in the session there is no greeting, the dropdowns stay unfilled and
            ' the rows keep their markup visibility.
            If Session("EmpID") IsNot Nothing Then
                lblHeader.Text = " WELCOME " + Session("EmpName").ToString()
                strEmpId = Session("EmpID").ToString()
                FillComapanyName()
                ' Only the exact text "Normal User" takes this branch; any other role, whatever
                ' its case, is treated as a manager.
                If Session("EmpRole").ToString() = "Normal User" Then
                    drpCompany.Enabled = False
                    drpDept.Enabled = False
                    ' Passes an empty employee id with the session's own department id.
                    FillDepartmentName("", Session("DepartmentId").ToString())
                    trmyprofile.Visible = True
                    trallProfile.Visible = False
                    trapplyleave.Visible = True
                    trapplyOD.Visible = True
                    trapplyShift.Visible = False
                    trCompDocuments.Visible = True
                    trPayslip.Visible = True

                Else
                    trmyprofile.Visible = False
                    trallProfile.Visible = True
                    trapplyleave.Visible = False
                    trapplyOD.Visible = False
                    trapplyShift.Visible = True
                    trCompDocuments.Visible = False
                    trPayslip.Visible = False
                    ' Needs EmpID, DepartmentAccess and CompanyId in the session before this call.
                    FillAccessibleDepartmentName(strEmpId, CStr(Session("DepartmentAccess")), CStr(Session("CompanyId")))
                End If
            End If

        Else

        End If

    End Sub

    Sub FillComapanyName()
        Dim emp As New EssManagement
        Dim ds As DataSet = New DataSet
        emp.GetCompanies(ds, CInt(Session("CompanyId")))
        ' Binds only when the first returned table has at least one row.
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            Dim dr As DataRow = ds.Tables(0).NewRow()
            drpCompany.DataSource = ds
            drpCompany.DataTextField = "CompanyName"
            drpCompany.DataValueField = "CompanyId"
            drpCompany.DataBind()
        Else
            Dim listItem As ListItem = New System.Web.UI.WebControls.ListItem("No Data Found", "")
            drpCompany.Items.Insert(0, listItem)
        End If
        drpCompany.SelectedValue = CStr(Session("CompanyId"))
    End Sub

    Sub FillDepartmentName(ByVal strEmpid As String, ByVal strDeptid As String)
        Dim emp As New EssManagement
        Dim ds As DataSet = New DataSet
        emp.GetDepartments(ds, strEmpid, strDeptid)
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            Dim dr As DataRow = ds.Tables(0).NewRow()
            drpDept.DataSource = ds
            drpDept.DataTextField = "DepartmentName"
            drpDept.DataValueField = "DepartmentId"
            drpDept.DataBind()
        Else
            Dim listItem As ListItem = New System.Web.UI.WebControls.ListItem("No Data Found", "")
            drpDept.Items.Insert(0, listItem)
        End If
        drpDept.SelectedValue = CStr(Session("DepartmentId"))
    End Sub

    ''' <summary>
    ''' Works like FillDepartmentName, but also passes a company id to the query.
    ''' </summary>
    Sub FillAccessibleDepartmentName(ByVal strEmpid As String, ByVal strDeptid As String, ByVal strCompid As String)
        Dim emp As New EssManagement
        Dim ds As DataSet = New DataSet
        emp.GetAccessibleDepartments(ds, strEmpid, strDeptid, strCompid)
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            Dim dr As DataRow = ds.Tables(0).NewRow()
            drpDept.DataSource = ds
            drpDept.DataTextField = "DepartmentName"
            drpDept.DataValueField = "DepartmentId"
            drpDept.DataBind()
        Else
            Dim listItem As ListItem = New System.Web.UI.WebControls.ListItem("No Data Found", "")
            drpDept.Items.Insert(0, listItem)
        End If
        drpDept.SelectedValue = CStr(Session("DepartmentId"))
    End Sub
End Class
