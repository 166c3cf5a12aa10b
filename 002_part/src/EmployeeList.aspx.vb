' Lists employees in a filtered, paged grid, keeping the paging state in Session keys PageNumber,
' PageSize, TotalRecords and TotalPages. On the first request the page fills the filter
' drop-downs, sets the edit and delete flags, and shows page 1. Each paging button only changes
' PageNumber and then calls DoPaging. DoPaging clamps the page number and calls CreateGrid, which
' queries the library and writes the totals that the next DoPaging and btnLast_Click read.
' Choosing a company reloads the department list that CreateGrid filters on.
Imports System.Web
Imports System.Web.UI

Partial Public Class EmployeeList
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    ''' <summary>
    ''' Runs on every load, but all its work happens only on the first request; postbacks keep the
    ''' controls through their own handlers.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            LoadDropDownList()

            Session("EmployeeEdit") = "Edit"
            Session("EmployeeDelete") = "Delete"

            ' The flags keep "Edit" and "Delete" only for users whose permissions contain
            ' MainAdmin or chkManageEmployeeDetails; for everyone else both are set to empty
            ' strings.
            If Not Session("LoggedInUserPermissions").Contains("MainAdmin") Then
                If Not Session("LoggedInUserPermissions").Contains("chkManageEmployeeDetails") Then
                    Session("EmployeeEdit") = ""
                    Session("EmployeeDelete") = ""
                End If
            End If

            ' This is a direct call rather than a click, so the grid is built through the same
            ' DoPaging path the buttons use.
            btnFirst_Click(sender, e)
        End If
    End Sub

    Sub LoadDropDownList()
        Dim objMasters As FenreNorLibrary.Masters = New FenreNorLibrary.Masters()
        Dim objDS As DataSet


        objDS = New DataSet
        objMasters.GetCompanies(objDS, Session("SystemUserId"))
        ' Each list gets a "- Select -" row with id 0 inserted at the top; 0 is also the value
        ' CreateGrid passes when a selection can't be read.
        Dim Row As DataRow = objDS.Tables(0).NewRow()
        Row("CompanyId") = 0
        Row("CompanyName") = "- Select -"
        objDS.Tables(0).Rows.InsertAt(Row, 0)
        drpCompny.DataSource = objDS
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()
        drpCompny.SelectedValue = 0

        objDS = New DataSet
        objMasters.GetDesignations(objDS)
        Row = objDS.Tables(0).NewRow()
        Row("DesignationId") = 0
        Row("Designation") = "- Select -"
        objDS.Tables(0).Rows.InsertAt(Row, 0)
        drpDesignation.DataSource = objDS
        drpDesignation.DataTextField = "Designation"
        drpDesignation.DataValueField = "DesignationId"
        drpDesignation.DataBind()

        objDS = New DataSet
        objMasters.GetEmploymentTypes(objDS)
        Row = objDS.Tables(0).NewRow()
        Row("EmploymentTypeId") = 0
        Row("EmploymentType") = "- Select -"
        objDS.Tables(0).Rows.InsertAt(Row, 0)
        drpEmployment.DataSource = objDS
        drpEmployment.DataTextField = "EmploymentType"
        drpEmployment.DataValueField = "EmploymentTypeId"
        drpEmployment.DataBind()

    End Sub


    Sub CreateGrid()
        Dim objEmployeeManagement As FenreNorLibrary.EmployeeManagement = New FenreNorLibrary.EmployeeManagement()
        Dim objDS As DataSet
        Dim iCompanyId, iDepartmentId, iDesignationId, iEmploymentTypeId As Integer
        Dim sEmployeeId, sEmployeeName, sStatus As String
        Dim iPageNumber, iPageSize, iTotalRecords As Integer

        objDS = New DataSet()
        iCompanyId = 0
        iDepartmentId = 0
        iDesignationId = 0
        iEmploymentTypeId = 0
        sEmployeeId = txtId.Text
        sEmployeeName = txtName.Text
        sStatus = drpStatus.SelectedValue
        iPageNumber = Session("PageNumber")
        iTotalRecords = 0

        Try
            ' Text that isn't a number or doesn't fit in Int16 throws and falls back to 100, and
            ' so does 0.
            iPageSize = Convert.ToInt16(txtPageSize.Text)
            If iPageSize = 0 Then iPageSize = 100
        Catch ex As Exception
            iPageSize = 100
        End Try
        Session("PageSize") = iPageSize

        Try
            ' SelectedValue is a string turned into an Integer here; an empty selection, such as
            ' the cleared department list, throws and leaves the filter at 0.
            iCompanyId = drpCompny.SelectedValue
        Catch ex As Exception

        End Try

        Try
            iDepartmentId = drpDepartment.SelectedValue
        Catch ex As Exception

        End Try

        Try
            iDesignationId = drpDesignation.SelectedValue
        Catch ex As Exception

        End Try

        Try
            iEmploymentTypeId = drpEmployment.SelectedValue
        Catch ex As Exception

        End Try


        ' iTotalRecords is read after this call; it stays 0 unless the call fills it.
        objEmployeeManagement.GetEmployeesList(objDS, iCompanyId, _
                                               iDepartmentId, iDesignationId, _
                                               iEmploymentTypeId, sEmployeeId, _
                                               sEmployeeName, sStatus, _
                                               iPageSize, iPageNumber, iTotalRecords, _
                                               Session("SystemUserId"), _
                                               " Id, EmployeeId, EmployeeName,CompanyName, " & _
                                               " DepartmentName, Designation, EmploymentType, DOJ, DOC, DOR, " & _
                                               " DOB, Shift, AttendanceRule, CardNumber, NumberOfFingerprint, FaceCount,EmployeeStatus")

        grid1.DataSource = objDS
        grid1.DataBind()

        Session("TotalRecords") = iTotalRecords
        ' VB's / divides as floating point and rounds to the nearest whole number, so the check
        ' below rounds up. For example, 250 records at size 100 gives 2.5, which rounds to 2;
        ' since 250 > 200, the result becomes 3 pages.
        Dim iTotalPages As Integer = iTotalRecords / iPageSize
        If iTotalRecords > (iTotalPages * iPageSize) Then
            iTotalPages = iTotalPages + 1
        End If
        Session("TotalPages") = iTotalPages

    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged
        ' With no company chosen, the department list is emptied, so CreateGrid falls back to
        ' department 0.
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.Items.Clear()
            Exit Sub
        End If

        Dim objMasters As FenreNorLibrary.Masters = New FenreNorLibrary.Masters()
        Dim objDS As DataSet


        objDS = New DataSet
        objMasters.GetDepartments(drpCompny.SelectedValue, "", objDS)
        Dim Row As DataRow = objDS.Tables(0).NewRow()
        Row("DepartmentId") = 0
        Row("DepartmentName") = "- Select -"
        objDS.Tables(0).Rows.InsertAt(Row, 0)
        drpDepartment.DataSource = objDS
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()

    End Sub

    ''' <summary>
    ''' A new search always restarts from page 1.
    ''' </summary>
    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub

    Protected Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        Session("PageNumber") = 1
        DoPaging()
    End Sub

    Protected Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        Session("PageNumber") = Session("PageNumber") - 1
        If Session("PageNumber") < 1 Then Session("PageNumber") = 1
        DoPaging()
    End Sub

    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' There is no upper bound here; DoPaging limits it to TotalPages.
        Session("PageNumber") = Session("PageNumber") + 1

        DoPaging()
    End Sub

    Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click
        ' TotalPages comes from the last CreateGrid, so it reflects the filters as they were when
        ' the grid was last built.
        Session("PageNumber") = Session("TotalPages")
        DoPaging()
    End Sub

    Protected Sub btnPageSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPageSize.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Every grid refresh goes through here, so page bounds and button states stay in step with the
    ''' data.
    ''' </summary>
    Sub DoPaging()
        ' Populate the number of pages per the current setting.
        Dim iCurPage As Integer = Session("PageNumber")
        Dim iTotalPages As Integer = Session("TotalPages")

        ' TotalPages is from the previous CreateGrid, or 0 on a fresh session. In that case page 1
        ' is first clamped to 0 and then raised back to 1 by the next check, so the order of these
        ' two checks matters.
        If iCurPage >= iTotalPages Then
            iCurPage = iTotalPages
        End If

        If iCurPage <= 0 Then iCurPage = 1

        Session("PageNumber") = iCurPage
        CreateGrid()

        ' Update the paging information.
        iTotalPages = Session("TotalPages")
        Dim iTotalRecords As Integer = Session("TotalRecords")
        Dim iPageSize As Integer = Session("PageSize")
        ' For example, page 3 at size 100 starts at 201; if only 150 records exist, the start
        ' shows as 0.
        Dim iFrom As Integer = (iPageSize * (iCurPage - 1)) + 1
        If iFrom > iTotalRecords Then
            iFrom = 0
        End If

        ' The end figure counts the rows actually bound; Math.Max keeps it at 0 when iFrom is 0
        ' and the grid is empty.
        lblPage.Text = "Displaying " & iFrom & " to " & Math.Max(iFrom - 1 + grid1.Rows.Count, 0) & " of " & iTotalRecords & " records"

        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True

        If iCurPage = 1 Then
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If

        ' When TotalPages is 0, page 1 already meets this test, so Next and Last are disabled.
        If iCurPage >= iTotalPages Then
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If

    End Sub

End Class
