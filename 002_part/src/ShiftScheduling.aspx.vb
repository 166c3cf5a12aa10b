Imports System.Collections.Generic
Imports System.Collections

Partial Class ShiftScheduling
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On the first request only, fills the filter and shift lists, records in Session("ShiftEdit")
    ''' whether shift editing is allowed, and shows page 1. Postbacks skip this, so the lists keep
    ''' their posted selections.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not IsPostBack Then

            LoadDropDownList()

            ' "Edit" is kept only when the user holds MainAdmin or chkShiftScheduling; without
            ' either permission the flag is set to an empty string.
            Session("ShiftEdit") = "Edit"
            If Not Session("LoggedInUserPermissions").Contains("MainAdmin") Then
                If Not Session("LoggedInUserPermissions").Contains("chkShiftScheduling") Then
                    Session("ShiftEdit") = ""
                End If
            End If

            btnFirst_Click(sender, e)

        End If
    End Sub

    Protected Sub UpdateRecord(ByVal sender As Object, ByVal e As Obout.Grid.GridRecordEventArgs)
    End Sub

    ''' <summary>
    ''' Binds every filter list with a "- Select -" entry of value 0 at the top, and binds the 31
    ''' per-day shift lists in tableEdit. CreateGrid and the export treat 0 as "no filter".
    ''' </summary>
    Sub LoadDropDownList()

        Dim objMasters As FenreNorLibrary.Masters
        Dim ds As DataSet
        Dim row As DataRow

        objMasters = New FenreNorLibrary.Masters
        'Get Companies

        ds = New DataSet
        objMasters.GetCompanies(ds, Session("SystemUserId"))
        row = ds.Tables(0).NewRow()
        row("CompanyId") = 0
        row("CompanyName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(row, 0)
        drpCompny.DataSource = ds
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()
        drpCompny.SelectedValue = 0

        'Get Designations 
        ds = New DataSet
        objMasters.GetDesignations(ds)
        row = ds.Tables(0).NewRow()
        row("DesignationId") = 0
        row("Designation") = "- Select -"
        ds.Tables(0).Rows.InsertAt(row, 0)
        drpDesignation.DataSource = ds
        drpDesignation.DataTextField = "Designation"
        drpDesignation.DataValueField = "DesignationId"
        drpDesignation.DataBind()

        ds = New DataSet
        objMasters.GetEmploymentTypes(ds)
        row = ds.Tables(0).NewRow()
        row("EmploymentTypeId") = 0
        row("EmploymentType") = "- Select -"
        ds.Tables(0).Rows.InsertAt(row, 0)
        drpEmployment.DataSource = ds
        drpEmployment.DataTextField = "EmploymentType"
        drpEmployment.DataValueField = "EmploymentTypeId"
        drpEmployment.DataBind()

        Dim objUtilities As New Utilities
        Dim dt As DataTable
        dt = New DataTable
        objUtilities.GetMonthList(dt)
        drpMonth.DataSource = dt
        drpMonth.DataTextField = "MonthLong"
        drpMonth.DataValueField = "Month"
        ' The month index is set before DataBind so the list opens on the current month; index 0
        ' is month 1.
        drpMonth.SelectedIndex = Date.Now.Month - 1
        drpMonth.DataBind()

        Dim dtYear As New DataTable
        ' Asks for 41 years from twenty years back. If GetYearList counts up from the start year,
        ' index 20 below is the current year.
        objUtilities.GetYearList(dtYear, Date.Now.Year - 20, 41)
        drpYear.DataSource = dtYear
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()


        'Shifts 
        Dim index As Integer = 0
        Dim dsShift As New DataSet()
        ' The "-" row goes at the end and has no ShiftId. AssignShift loads the shifts again
        ' without this row, so choosing "-" saves shift id 0.
        objMasters.GetShifts(dsShift, True)
        row = dsShift.Tables(0).NewRow()
        row("ShiftCode") = "-"
        dsShift.Tables(0).Rows.Add(row)

        index = 1
        While index <= 31
            ' The per-day lists are found by name, DropDownList1 to DropDownList31, one for each
            ' possible day of a month.
            Dim dropList3 As DropDownList = tableEdit.FindControl("DropDownList" & index)
            dropList3.DataSource = dsShift.Tables(0)
            dropList3.DataTextField = "ShiftCode"
            dropList3.DataValueField = "ShiftCode"
            dropList3.DataBind()
            index = index + 1
        End While

    End Sub

    ''' <summary>
    ''' Loads one page of employee shifts for the selected month and filters into grid1. It shows or
    ''' hides the day columns and day lists to fit the month length, and stores PageSize,
    ''' TotalRecords and TotalPages in Session for DoPaging. It reads Session("PageNumber"), so
    ''' callers must set that first.
    ''' </summary>
    Sub CreateGrid()

        Dim index As Integer = 0
        Dim objEmployeeManagent As FenreNorLibrary.EmployeeManagement
        objEmployeeManagent = New FenreNorLibrary.EmployeeManagement
        Dim ds As DataSet
        ds = New DataSet

        Dim companyId As Integer = 0
        Dim departmentId As Integer = 0
        Dim designationId As Integer = 0
        Dim employmentId As Integer = 0
        Dim employeeId As String = txtId.Text
        Dim employeeName As String = txtName.Text
        Dim employeeStatus As String = "Active"

        Dim pageSize As Integer = 500000
        Dim pageNumber As Integer = Session("PageNumber")
        Dim rowCount As Integer = 0

        Try
            ' Non-numeric text throws and falls back to 100, and so does 0.
            pageSize = txtPageSize.Text
            If pageSize = 0 Then pageSize = 100
        Catch ex As Exception
            pageSize = 100
        End Try

        Session("PageSize") = pageSize

        ' The month actually displayed is kept in lblMonth and lblYear. AssignShift saves against
        ' these labels, not the dropdowns, which may have changed since the grid was built.
        Dim dt As DateTime = New DateTime(drpYear.SelectedValue, drpMonth.SelectedValue, 1, 0, 0, 0)
        lblMonth.Text = dt.Month
        lblYear.Text = dt.Year

        ' A list with no usable value, such as an emptied department list whose SelectedValue is
        ' "", fails to convert and leaves the filter at 0.
        Try
            companyId = drpCompny.SelectedValue
        Catch ex As Exception
        End Try

        Try
            departmentId = drpDepartment.SelectedValue
        Catch ex As Exception
        End Try

        Try
            designationId = drpDesignation.SelectedValue
        Catch ex As Exception
        End Try

        Try
            employmentId = drpEmployment.SelectedValue
        Catch ex As Exception
        End Try

        objEmployeeManagent.GetEmployeeShifts(ds, dt, companyId, departmentId, designationId, employmentId, employeeId, employeeName, employeeStatus, pageSize, pageNumber, rowCount, Session("SystemUserId"))

        ' Day d sits at grid column d + 2, since index is d - 1 and three columns precede day 1.
        ' Days 1 to 28 are never touched; only days 29 to 31 are switched.
        Dim listIndex = 3
        index = 28
        While index < Date.DaysInMonth(dt.Year, dt.Month)
            grid1.Columns(index + listIndex).Visible = True

            Dim dropList2 As DropDownList = tableEdit.FindControl("DropDownList" & index + 1)
            dropList2.Enabled = True

            index = index + 1
        End While

        ' For a 28-day February the first loop does nothing. This loop then runs for index 28, 29
        ' and 30: it adds empty table columns named 29, 30 and 31, hides grid columns 31 to 33,
        ' and disables DropDownList29 to DropDownList31.
        While index < 31
            Dim dtColumn As DataColumn
            dtColumn = New DataColumn(index + 1)
            ds.Tables(0).Columns.Add(dtColumn)

            grid1.Columns(index + listIndex).Visible = False
            Dim dropList2 As DropDownList = tableEdit.FindControl("DropDownList" & index + 1)
            dropList2.Enabled = False


            index = index + 1
        End While

        grid1.DataSource = ds
        grid1.DataBind()

        Session("TotalRecords") = rowCount

        ' "/" is floating division, rounded on assignment to Integer, and the check below adds the
        ' partial page. 250 records at 100 per page gives 2.5, rounded to 2, and 250 > 200 makes
        ' it 3. 260 records gives 2.6, rounded to 3, which stays 3.
        Dim pages As Integer = rowCount / pageSize
        If rowCount > (pages * pageSize) Then
            pages = pages + 1
        End If
        Session("TotalPages") = pages


    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged


        ' Value 0 is the "- Select -" entry. Clearing departments makes CreateGrid and the export
        ' fall back to department 0.
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
            drpDepartment.Items.Clear()
            Exit Sub
        End If

        Dim objMasters As FenreNorLibrary.Masters
        Dim ds As DataSet
        Dim row As DataRow

        objMasters = New FenreNorLibrary.Masters

        'Departments

        ds = New DataSet
        objMasters.GetDepartments(drpCompny.SelectedValue, "", ds)
        row = ds.Tables(0).NewRow()
        row("DepartmentId") = 0
        row("DepartmentName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(row, 0)
        drpDepartment.DataSource = ds
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()

    End Sub

    ''' <summary>
    ''' Saves the shifts chosen in the day lists for the employee in ipEditId, for every day of the
    ''' month recorded in lblMonth and lblYear.
    ''' </summary>
    Sub AssignShift()

        'Assign shift
        Dim list As New ArrayList

        Dim index As Integer = 0
        Dim year As Integer = lblYear.Text
        Dim month As Integer = lblMonth.Text

        Dim objMasters As New FenreNorLibrary.Masters()
        Dim ds As New DataSet()
        objMasters.GetShifts(ds, True)

        Dim objEmployeeManagent As FenreNorLibrary.EmployeeManagement
        objEmployeeManagent = New FenreNorLibrary.EmployeeManagement

        Dim dropList2 As DropDownList
        ' Only days that exist in that month are read, so hidden lists for days 29 to 31 are
        ' ignored.
        While index < Date.DaysInMonth(year, month)
            dropList2 = tableEdit.FindControl("DropDownList" & index + 1)
            Dim shiftId As Integer = 0

            ' A code with no match, including "-", leaves shiftId at 0.
            Dim rows As DataRow() = ds.Tables(0).Select("ShiftCode = '" & dropList2.SelectedValue & "'")
            If rows.Length > 0 Then
                shiftId = rows(0)("ShiftId")
            End If

            Dim dateShift As New DateTime(year, month, index + 1, 0, 0, 0, 0)
            ' Each entry is the shift id, an apostrophe and the date as yyyy-MM-dd; shift 5 on day
            ' 3 becomes "5'" followed by that day's date.
            list.Add(shiftId & "'" & dateShift.ToString("yyyy-MM-dd"))
            index = index + 1

        End While

        objEmployeeManagent.UpdateEmployeeShiftByEmployeeId(ipEditId.Value, list, Session("SystemUserId"))

    End Sub

    Protected Sub UpdateShift_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateShift.Click
        AssignShift()
        ' Redraws the current page so the saved shifts show.
        DoPaging()
    End Sub

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub

    Protected Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click

        Session("PageNumber") = 1
        DoPaging()

    End Sub

    Protected Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click

        ' Previous stops at page 1. Next has no upper limit here; DoPaging clamps it to
        ' TotalPages.
        Session("PageNumber") = Session("PageNumber") - 1
        If Session("PageNumber") < 1 Then Session("PageNumber") = 1
        DoPaging()

    End Sub

    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click

        Session("PageNumber") = Session("PageNumber") + 1
        DoPaging()

    End Sub

    Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click

        ' TotalPages comes from the last CreateGrid run.
        Session("PageNumber") = Session("TotalPages")
        DoPaging()

    End Sub

    Protected Sub btnPageSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPageSize.Click

        Session("PageNumber") = 1
        btnFirst_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Clamps the requested page, rebuilds the grid, then updates the record label and the nav
    ''' buttons. The clamp uses TotalPages from the previous build, because CreateGrid only
    ''' recomputes it afterwards.
    ''' </summary>
    Sub DoPaging()

        Dim pageNumber As Integer = Session("PageNumber")
        Dim totalPages As Integer = Session("TotalPages")

        ' The lower bound is applied second, so with 0 total pages the page ends up as 1, not 0.
        If pageNumber >= totalPages Then pageNumber = totalPages
        If pageNumber <= 0 Then pageNumber = 1
        Session("PageNumber") = pageNumber

        CreateGrid()

        ' Re-read after CreateGrid, which just refreshed these values.
        totalPages = Session("TotalPages")
        Dim totalRecords As Integer = Session("TotalRecords")
        Dim pageSize As Integer = Session("PageSize")

        ' At 100 per page, page 3 starts at 201 and ends at 201 - 1 + rows shown, so 50 rows gives
        ' 250. If only 150 records exist, the start becomes 0 and the end is floored at 0.
        Dim displayingStart As Integer = (pageSize * (pageNumber - 1)) + 1
        If displayingStart > totalRecords Then displayingStart = 0


        lblPage.Text = "Displaying " & displayingStart & " to " & Math.Max(displayingStart - 1 + grid1.Rows.Count, 0) & " of " & totalRecords & " records"

        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True

        If pageNumber = 1 Then
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If

        ' With a single page both checks hold, and all four buttons are disabled.
        If pageNumber = totalPages Then
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If

    End Sub

    Protected Sub btnImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImport.Click

        ' Passes the month and year from the dropdowns, not the labels of the grid shown.
        Response.Redirect("ImportEmployeesShift.aspx?Month=" & drpMonth.SelectedValue & "&Year=" & drpYear.SelectedValue)

    End Sub

    Protected Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click

        Dim companyId As Integer = 0
        Dim departmentId As Integer = 0

        Try
            companyId = drpCompny.SelectedValue
        Catch ex As Exception
        End Try

        Try
            departmentId = drpDepartment.SelectedValue
        Catch ex As Exception
        End Try

        ' Company and department are sent as 0 when their lists hold no convertible value.
        Response.Redirect("ExportEmployeesShift.aspx?Month=" & drpMonth.SelectedValue & "&Year=" & drpYear.SelectedValue & "&CompanyId=" & companyId & "&DepartmentId=" & departmentId)

    End Sub

End Class
