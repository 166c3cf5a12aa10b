' Shows employee on-duty records for a chosen year or month, filtered by company, department,
' code, name and status, one page at a time. On first load it fills the filter lists and sets the
' ODEdit and ODDelete session values, which are blanked unless the permissions contain MainAdmin
' or chkManageOnDutyRecords. Paging state is kept in the Session keys PageNumber, PageSize,
' TotalRecords and TotalPages. Each paging button sets PageNumber and calls DoPaging, which clamps
' it, calls CreateGrid to fetch and bind, and then reads the totals CreateGrid stored.
Imports System.Web.UI.WebControls
Imports FenreNorLibrary

Public Class ODRecords
    Inherits System.Web.UI.Page

    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        If Me.IsPostBack = False Then
            LoadDropDownList()

            Session("ODEdit") = "Edit"
            Session("ODDelete") = "Delete"

            ' The rights check runs only on the first load, so the session values stay as set here
            ' for later postbacks.
            If Not Session("LoggedInUserPermissions").Contains("MainAdmin") Then
                If Not Session("LoggedInUserPermissions").Contains("chkManageOnDutyRecords") Then
                    Session("ODEdit") = ""
                    Session("ODDelete") = ""
                End If
            End If

            'Call the click event for displaying Grid.
            Me.btnFirst_Click(sender, e)
        End If
    End Sub

    Public Sub CreateGrid()
        Dim oREmployeeMgmt As New EmployeeManagement
        Dim ds As New DataSet

        Dim lCompanyId As Integer = 0
        Dim lDepartmentId As Integer = 0
        Dim strEmpCode As String = Me.txtId.Text
        Dim strEmpName As String = Me.txtName.Text
        Dim lPageSize As Integer = 500000
        Dim lPageNumber As Integer = Session("PageNumber")
        Dim lTotalRecords As Integer = 0

        'Get Page size.
        Try
            ' Empty or non-numeric text falls back to 100 rows per page.
            lPageSize = CInt(Me.txtPageSize.Text)
        Catch ex As Exception
            lPageSize = 100
        End Try
        Session("PageSize") = lPageSize

        Try
            Dim dtFromDate As DateTime
            Dim dtToDate As DateTime
            ' Month 0 is the "All" row added in LoadDropDownList, so the range spans the whole
            ' selected year, ending at its last millisecond.
            If CInt(Me.drpMonth.SelectedValue) = 0 Then
                dtFromDate = New DateTime(CInt(Me.drpYear.SelectedValue), 1, 1, 0, 0, 0, 0)
                dtToDate = New DateTime(CInt(Me.drpYear.SelectedValue), 12, 31, 23, 59, 59, 999)
            Else
                dtFromDate = New DateTime(CInt(Me.drpYear.SelectedValue), CInt(Me.drpMonth.SelectedValue), 1, 0, 0, 0, 0)
                ' Adding a month and subtracting one millisecond handles every month length: month
                ' 2 gives 1 February through 28 or 29 February 23:59:59.999, as the year requires.
                dtToDate = dtFromDate.AddMonths(1).AddMilliseconds(-1)
            End If

            ' A value that cannot be converted, such as an empty department list, leaves the id at
            ' 0, which is the same as the "- Select -" row.
            Try
                lCompanyId = CInt(Me.drpCompny.SelectedValue)
            Catch ex As Exception
            End Try

            Try
                lDepartmentId = CInt(Me.drpDepartment.SelectedValue)
            Catch ex As Exception
            End Try

            ' The paging totals below are taken from lTotalRecords after this call returns.
            oREmployeeMgmt.GetEmployeeOnDuty(ds, dtFromDate, dtToDate, lCompanyId, lDepartmentId, strEmpCode, strEmpName, Me.drpOnDutyStatus.SelectedValue, "All", lPageSize, lPageNumber, lTotalRecords, CInt(Session("SystemUserId")), " EmployeeOnDutyRecordId as Id, FromDate, ToDate, EmployeeId, EmployeeName,  InTime, OutTime, Duration, Status, ApprovedBy, ApprovedDate")

            Me.grid1.DataSource = ds
            Me.grid1.DataBind()

            Session("TotalRecords") = lTotalRecords
            ' Assigning "/" to an Integer rounds the result rather than truncating it, so the next
            ' line adds a page only when rounding went down: 250 records at 100 per page gives
            ' 2.5, which rounds to 2 and is then raised to 3, while 270 gives 3 directly.
            Dim lTotalPages As Integer = lTotalRecords / lPageSize
            If lTotalRecords > (lTotalPages * lPageSize) Then lTotalPages += 1
            Session("TotalPages") = lTotalPages

        Catch ex As Exception
            ' On any failure the grid is emptied and both totals are zeroed, so DoPaging still
            ' finds consistent numbers.
            Me.grid1.DataSource = New DataTable()
            Me.grid1.DataBind()
            Session("TotalRecords") = 0
            Session("TotalPages") = 0
            ClientScript.RegisterStartupScript(Me.GetType(), "ODRecordsLoadError", "alert('Unable to load on-duty records. Please check the filters and page size.');", True)
        End Try
    End Sub

    Public Sub LoadDropDownList()
        Dim oRMaster As New Masters
        Dim ds As New DataSet

        oRMaster.GetCompanies(ds, CInt(Session("SystemUserId")))

        ' A placeholder row with id 0 is placed first, so 0 means no company filter.
        Dim p1 As DataRow = ds.Tables(0).NewRow
        p1("CompanyId") = 0
        p1("CompanyName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(p1, 0)

        Me.drpCompny.DataSource = ds
        Me.drpCompny.DataTextField = "CompanyName"
        Me.drpCompny.DataValueField = "CompanyId"
        Me.drpCompny.DataBind()
        Me.drpCompny.SelectedValue = 0

        Dim oRUtility As New Utilities
        Dim dt As New DataTable
        oRUtility.GetMonthList(dt)
        p1 = dt.NewRow
        p1("Month") = 0
        p1("MonthLong") = "All"
        dt.Rows.InsertAt(p1, 0)
        Me.drpMonth.DataSource = dt
        Me.drpMonth.DataTextField = "MonthLong"
        Me.drpMonth.DataValueField = "Month"
        Me.drpMonth.SelectedValue = 0
        Me.drpMonth.DataBind()

        Dim dtYear As New DataTable
        ' This produces 41 years, starting 20 before the current year.
        oRUtility.GetYearList(dtYear, Now.Year - 20, 41)
        Me.drpYear.DataSource = dtYear
        Me.drpYear.DataValueField = "Year"
        Me.drpYear.DataTextField = "Year"
        Me.drpYear.SelectedIndex = 20
        Me.drpYear.DataBind()


    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Clearing the department list makes CreateGrid's department conversion fail, which leaves
        ' the department filter at 0.
        If Me.drpCompny.SelectedValue = 0 Then
            Me.drpDepartment.DataSource = Nothing
            Me.drpDepartment.Items.Clear()

            Exit Sub

        End If

        Dim oRMaster As New Masters
        Dim ds As New DataSet
        oRMaster.GetDepartments(CInt(Me.drpCompny.SelectedValue), "", ds)
        Dim p1 As DataRow = ds.Tables(0).NewRow
        p1("DepartmentId") = 0
        p1("DepartmentName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(p1, 0)
        Me.drpDepartment.DataSource = ds
        Me.drpDepartment.DataTextField = "DepartmentName"
        Me.drpDepartment.DataValueField = "DepartmentId"
        Me.drpDepartment.DataBind()



    End Sub

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' Starting again at page 1 makes a new filter show its first page.
        Session("PageNumber") = 1
        Me.btnFirst_Click(sender, e)
    End Sub

    Protected Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        Session("PageNumber") = 1
        Me.DoPaging()
    End Sub

    Protected Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        ' Only the lower bound is enforced here; DoPaging clamps against the top.
        Session("PageNumber") -= 1
        If Session("PageNumber") < 1 Then
            Session("PageNumber") = 1
        End If

        Me.DoPaging()
    End Sub

    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Session("PageNumber") += 1
        Me.DoPaging()
    End Sub

    Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click
        ' TotalPages still comes from the previous fetch at this point.
        Session("PageNumber") = Session("TotalPages")
        Me.DoPaging()
    End Sub

    Protected Sub btnPageSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPageSize.Click
        Session("PageNumber") = 1
        Me.btnFirst_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The clamp uses the TotalPages stored by the previous fetch. When no count has been stored
    ''' yet, it reads as 0, the page drops to 0 and is then raised to 1.
    ''' </summary>
    Public Sub DoPaging()
        Dim iPageNumber As Integer = Session("PageNumber")
        Dim iTotalPages As Integer = Session("TotalPages")

        If iPageNumber >= iTotalPages Then
            iPageNumber = iTotalPages
        End If

        If iPageNumber <= 0 Then
            iPageNumber = 1
        End If
        Session("PageNumber") = iPageNumber

        'Recreate the grid.
        CreateGrid()

        ' These values are re-read because CreateGrid has just refreshed them.
        iTotalPages = Session("TotalPages")
        Dim iTotalRecords As Integer = Session("TotalRecords")
        Dim iPageSize As Integer = Session("PageSize")
        ' For example, page 3 at 100 per page starts at record 201.
        Dim iStartRecord As Integer = iPageSize * (iPageNumber - 1) + 1

        ' When the start lies past the total, as with no records, the label reads "Displaying 0 to
        ' 0 of 0".
        If iStartRecord > iTotalRecords Then
            iStartRecord = 0
        End If

        Me.lblPage.Text = "Displaying " & iStartRecord & " to " & Math.Max(iStartRecord - 1 + Me.grid1.Rows.Count, 0) & " of " & iTotalRecords & " records"

        'Enable / Disable buttons.
        Me.btnFirst.Enabled = True
        Me.btnPrev.Enabled = True
        Me.btnNext.Enabled = True
        Me.btnLast.Enabled = True
        If iPageNumber = 1 Then
            Me.btnFirst.Enabled = False
            Me.btnPrev.Enabled = False
        End If

        ' On a single page, all four buttons end up disabled.
        If iPageNumber = iTotalPages Then
            Me.btnNext.Enabled = False
            Me.btnLast.Enabled = False
        End If
    End Sub

End Class
