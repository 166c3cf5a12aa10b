' Lists employee leave records in a paged grid, filtered by year, month, company, department,
' employee id or name, leave status and leave type. On the first request the Load handler fills
' the filter lists, sets the edit and delete session flags from the user's permissions and shows
' page one. Each paging button only changes Session("PageNumber") and then calls DoPaging, which
' clamps the page, calls CreateGrid and updates the record label and the buttons. CreateGrid
' stores PageSize, TotalRecords and TotalPages in the session and DoPaging reads them back, so the
' page bounds used for clamping come from the previous query.
Imports Obout.Grid
Imports FenreNorLibrary
Imports System.Data

Partial Class LeaveRecords
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs only on the first request, since postbacks are handled by the control events below. The
    ''' flags hold "Edit" and "Delete" only for users whose permissions contain MainAdmin or
    ''' chkManageLeaveRecords, and are blank for everyone else.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            LoadDropDownList()
            Session("LeaveEdit") = "Edit"
            Session("LeaveDelete") = "Delete"
            If Not Session("LoggedInUserPermissions").Contains("MainAdmin") Then
                If Not Session("LoggedInUserPermissions").Contains("chkManageLeaveRecords") Then
                    Session("LeaveEdit") = ""
                    Session("LeaveDelete") = ""
                End If
            End If
            btnFirst_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Builds the query from the filter controls and the session page number, binds the grid and
    ''' records the totals that DoPaging reads afterwards.
    ''' </summary>
    Public Sub CreateGrid()
        Dim ds As New Data.DataSet
        Dim obj As New FenreNorLibrary.EmployeeManagement
        Dim CustomerId As Integer = 0
        Dim VendorId As Integer = 0
        Dim EmployeeId As String = txtId.Text
        Dim EmployeeName As String = txtName.Text
        Dim PageSize As Integer = 500000
        Dim PageNumber As Integer = CInt(Session("PageNumber"))
        Dim TotalRecords As Integer = 0

        Try
            ' A blank, non-numeric, zero or negative page size falls back to 100, so the page
            ' count division below never divides by zero.
            PageSize = CInt(txtPageSize.Text)
            If PageSize <= 0 Then PageSize = 100
        Catch ex As Exception
            PageSize = 100
        End Try
        Session("PageSize") = PageSize    'This is needed to calculate value for "Displaying x to y of z records" Label

        Try
            Dim FromDate, ToDate As New DateTime
            ' Month value 0 ("All") covers the whole selected year. Any other month runs from
            ' midnight on its first day to one millisecond before the next month starts, so month
            ' 2 ends just before the first of March.
            If CInt(drpMonth.SelectedValue) = 0 Then
                FromDate = New DateTime(CInt(drpYear.SelectedValue), 1, 1, 0, 0, 0, 0)
                ToDate = New DateTime(CInt(drpYear.SelectedValue), 12, 31, 23, 59, 59, 999)
            Else
                FromDate = New DateTime(CInt(drpYear.SelectedValue), CInt(drpMonth.SelectedValue), 1, 0, 0, 0, 0)
                ToDate = FromDate.AddMonths(1).AddMilliseconds(-1)
            End If
            ' An empty or unparsable company or department selection leaves the id at 0, the same
            ' value the placeholder rows carry. This happens, for example, when the department
            ' list has been cleared.
            Try
                CustomerId = CInt(drpCompny.SelectedValue)
            Catch ex As Exception

            End Try
            Try
                VendorId = CInt(drpDepartment.SelectedValue)
            Catch ex As Exception

            End Try
            obj.GetEmployeeLeaves(ds, FromDate, ToDate, CustomerId, VendorId, _
                                  EmployeeId, EmployeeName, _
                                  drpLeaveStatus.SelectedValue, _
                                  CInt(drpLeaveType.SelectedValue), PageSize, PageNumber, _
                                  TotalRecords, Session("SystemUserId"), _
                                  " EmployeeLeaveId as Id, FromDate, ToDate, EmployeeId, EmployeeName, LeaveType, LeaveValue as Duration," & _
                                  " Status, ApprovedBy, ApprovedDate,ID as EmpID")
            ' Any exception here shows an empty grid and resets the Session totals.
            grid1.DataSource = ds
            grid1.DataBind()
            Session("TotalRecords") = TotalRecords
            ' CInt rounds to the nearest even integer, so the next line rounds up any remainder.
            ' For 250 records at 100 per page, 2.5 becomes 2 and 250 > 200 raises it to 3. For 260
            ' records, 2.6 becomes 3 with no increase.
            Dim TP As Integer = CInt(TotalRecords / PageSize)
            If TotalRecords > (TP * PageSize) Then TP += 1
            Session("TotalPages") = TP
        Catch ex As Exception
            Session("TotalRecords") = 0
            Session("TotalPages") = 0
            grid1.DataSource = New DataTable()
            grid1.DataBind()
        End Try
    End Sub

    Public Sub LoadDropDownList()
        Dim obj As New FenreNorLibrary.Masters
        Dim ds As New Data.DataSet
        obj.GetCompanies(ds, Session("SystemUserId"))
        ' A "- Select -" row with id 0 is inserted at index 0, and drpCompny_SelectedIndexChanged
        ' checks for that value to clear the department list.
        Dim myDr As DataRow = ds.Tables(0).NewRow()
        myDr.Item("CompanyId") = 0
        myDr.Item("CompanyName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(myDr, 0)
        drpCompny.DataSource = ds
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()
        drpCompny.SelectedValue = 0

        Dim ds1 As New Data.DataSet
        obj.GetLeaveTypes(ds1)
        myDr = ds1.Tables(0).NewRow()
        myDr.Item("LeaveTypeCode") = ""
        myDr.Item("LeaveTypeId") = 0
        ds1.Tables(0).Rows.InsertAt(myDr, 0)
        drpLeaveType.DataSource = ds1.Tables(0)
        drpLeaveType.DataTextField = "LeaveTypeCode"
        drpLeaveType.DataValueField = "LeaveTypeId"
        drpLeaveType.DataBind()

        Dim util As New Utilities
        Dim tmpDt As New DataTable
        util.GetMonthList(tmpDt)
        myDr = tmpDt.NewRow
        myDr.Item("Month") = 0
        myDr.Item("MonthLong") = "All"
        tmpDt.Rows.InsertAt(myDr, 0)
        drpMonth.DataSource = tmpDt
        drpMonth.DataTextField = "MonthLong"
        drpMonth.DataValueField = "Month"
        drpMonth.SelectedValue = 0
        drpMonth.DataBind()

        tmpDt = New DataTable
        ' The year list is requested with 41 entries starting 20 years before the current year,
        ' and index 20 is preselected.
        util.GetYearList(tmpDt, DateTime.Now.Year - 20, 41)
        drpYear.DataSource = tmpDt
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()
    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Choosing the placeholder company empties the department list, so CreateGrid's department
        ' parse fails and VendorId stays 0.
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
            drpDepartment.Items.Clear()
        Else
            Dim obj As New FenreNorLibrary.Masters
            Dim ds As New Data.DataSet
            obj.GetDepartments(CInt(drpCompny.SelectedValue), "", ds)

            Dim myDr As DataRow = ds.Tables(0).NewRow()
            myDr.Item("DepartmentId") = 0
            myDr.Item("DepartmentName") = "- Select -"
            ds.Tables(0).Rows.InsertAt(myDr, 0)
            drpDepartment.DataSource = ds
            drpDepartment.DataTextField = "DepartmentName"
            drpDepartment.DataValueField = "DepartmentId"
            drpDepartment.DataBind()
        End If
    End Sub
    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' Go and the page size button both restart at page 1, so a new filter or page size begins
        ' from its first page.
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub

#Region "Paging"
    Protected Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFirst.Click
        Session("PageNumber") = 1
        DoPaging()
    End Sub

    Protected Sub btnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrev.Click
        ' Going back stops at 1. Going forward is not bounded here, because DoPaging pulls a page
        ' past the end back to TotalPages.
        Session("PageNumber") -= 1
        If Session("PageNumber") < 1 Then Session("PageNumber") = 1
        DoPaging()
    End Sub

    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        Session("PageNumber") += 1
        DoPaging()
    End Sub

    Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLast.Click
        ' TotalPages comes from the last query, so this jumps to the end as it was known before
        ' the grid is rebuilt.
        Session("PageNumber") = Session("TotalPages")
        DoPaging()
    End Sub

    Protected Sub btnPageSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPageSize.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub

    Public Sub DoPaging()
        Dim PageNumber As Integer = CInt(Session("PageNumber"))
        Dim TotalPages As Integer = CInt(Session("TotalPages"))

        ' Clamping uses TotalPages from the previous CreateGrid call. When that is 0, the page
        ' first drops to 0 and the second check lifts it to 1.
        If PageNumber >= TotalPages Then PageNumber = TotalPages
        If PageNumber <= 0 Then PageNumber = 1

        'If PageNumber is modified for any reason, set the value back in the session variable
        Session("PageNumber") = PageNumber

        'Refresh the grid
        CreateGrid()

        'Now set the Label which displays the record count.
        TotalPages = CInt(Session("TotalPages"))
        Dim TotalRecords As Integer = CInt(Session("TotalRecords"))
        Dim PageSize As Integer = CInt(Session("PageSize"))
        ' With a page size of 100 on page 3, the first record is 201, and with 45 rows bound the
        ' label reads 201 to 245. A first record beyond the total, as with an empty result, shows
        ' 0, and Math.Max keeps the upper bound from going negative.
        Dim Firstrecord As Integer = (PageSize * (PageNumber - 1)) + 1

        If Firstrecord > TotalRecords Then
            Firstrecord = 0
        End If
                                                    'Due to problems during development, I had to write this kludge to display the correct count
        lblPage.Text = "Displaying " & Firstrecord & " to " & Math.Max(Firstrecord - 1 + grid1.Rows.Count, 0) & " of " & TotalRecords & " records"

        'Enable all buttons and take action based on page number
        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True

        ' With a single page, all four buttons end up disabled. With an empty result, TotalPages
        ' is 0 while the page is 1, so next and last stay enabled.
        If PageNumber = 1 Then      'First page - can't click first or prev
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If

        If PageNumber = TotalPages Then      'Last page - can't click next or last
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If
    End Sub
#End Region

End Class
