' Shows a paged grid of employees, filtered by company, department, designation, employment type,
' id, name and status, with one extra column per leave type holding the days taken, the balance or
' the allowance for the chosen year. Every rebuild goes through DoPaging, which clamps the page
' number and calls CreateGrid. CreateGrid queries one page of employees, adds the leave columns
' and fills them through one of three loaders picked by the rbtn_Leaves choice. Paging state
' (PageNumber, PageSize, TotalPages, TotalRecords) lives in Session and is shared by the handlers,
' DoPaging and CreateGrid. The export rebuilds the same page and writes it out as CSV.
Imports Obout.Grid
Public Class LeaveSummary
    Inherits System.Web.UI.Page
    Public Shared dsResultTable As DataSet
    ''' <summary>
    ''' Filled by CreateGrid on each request and read by btnExport_Click, which therefore calls
    ''' CreateGrid itself before writing rows.
    ''' </summary>
    Private resultTable As DataSet
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then

            LoadDropDownList()

            ' Import stays enabled only for users holding "MainAdmin" or "chkManageLeaveRecords".
            ' The lists must be bound before btnFirst_Click, because CreateGrid reads their
            ' selected values.
            If Not Session("LoggedInUserPermissions").Contains("MainAdmin") Then
                If Not Session("LoggedInUserPermissions").Contains("chkManageLeaveRecords") Then : btnImport.Enabled = False : End If
            End If
            btnFirst_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Each lookup list gets a "- Select -" row with id 0 inserted at index 0, so id 0 is what
    ''' CreateGrid passes for that filter when nothing is chosen.
    ''' </summary>
    Public Sub LoadDropDownList()
        Dim objMaster As FenreNorLibrary.Masters
        objMaster = New FenreNorLibrary.Masters
        Dim dsCompany As DataSet
        dsCompany = New DataSet
        objMaster.GetCompanies(dsCompany, Session("SystemUserId"))
        Dim drCompanyAll As DataRow = dsCompany.Tables(0).NewRow()
        drCompanyAll("CompanyId") = 0
        drCompanyAll("CompanyName") = "- Select -"
        dsCompany.Tables(0).Rows.InsertAt(drCompanyAll, 0)
        drpCompny.DataSource = dsCompany
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()

        drpCompny.SelectedValue = 0

        Dim dsDesignation As DataSet
        dsDesignation = New DataSet
        objMaster.GetDesignations(dsDesignation)
        Dim drDesignationAll As DataRow = dsDesignation.Tables(0).NewRow()
        drDesignationAll("DesignationId") = 0
        drDesignationAll("Designation") = "- Select -"
        dsDesignation.Tables(0).Rows.InsertAt(drDesignationAll, 0)
        drpDesignation.DataSource = dsDesignation
        drpDesignation.DataTextField = "Designation"
        drpDesignation.DataValueField = "DesignationId"
        drpDesignation.DataBind()


        Dim dsEmploymentTypes As DataSet
        dsEmploymentTypes = New DataSet
        objMaster.GetEmploymentTypes(dsEmploymentTypes)
        Dim drEmploymentAll As DataRow = dsEmploymentTypes.Tables(0).NewRow()
        drEmploymentAll("EmploymentTypeId") = 0
        drEmploymentAll("EmploymentType") = "- Select -"
        dsEmploymentTypes.Tables(0).Rows.InsertAt(drEmploymentAll, 0)
        drpEmployment.DataSource = dsEmploymentTypes
        drpEmployment.DataTextField = "EmploymentType"
        drpEmployment.DataValueField = "EmploymentTypeId"
        drpEmployment.DataBind()

        Dim objUtils As Utilities
        objUtils = New Utilities
        Dim YearTable As DataTable
        YearTable = New DataTable
        ' SelectedIndex is set before DataBind; the list control keeps the index and applies it
        ' once the items exist.
        objUtils.GetYearList(YearTable, Date.Now.Year - 20, 41)
        drpYear.DataSource = YearTable
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()


    End Sub
    Public Sub CreateGrid()

        Dim objEmpMngmnt As FenreNorLibrary.EmployeeManagement
        objEmpMngmnt = New FenreNorLibrary.EmployeeManagement

        Dim objMaster As FenreNorLibrary.Masters
        objMaster = New FenreNorLibrary.Masters
        Dim dsEmps As DataSet
        dsEmps = New DataSet
        Dim companyid As Integer = 0
        Dim departmentid As Integer = 0
        Dim designationid As Integer = 0
        Dim employementid As Integer = 0
        Dim empid As String
        Dim empname As String
        Dim status As String
        ' Free-text filters are passed unchanged, so an empty text box sends an empty string.
        empid = txtId.Text
        empname = txtName.Text
        status = drpStatus.SelectedValue
        Dim PageNumber As Integer = Session("PageNumber")
        Dim TotalRecords As Integer = 0
        Dim PageSize As Integer
        ' A non-numeric page size throws on conversion and falls back to 100, and 0 is replaced by
        ' 100 as well. The result is saved for DoPaging's record label.
        Try
            PageSize = txtPageSize.Text
        Catch ex As Exception
            PageSize = 100
        End Try
        If PageSize = 0 Then PageSize = 100
        Session("PageSize") = PageSize

        Try
            companyid = drpCompny.SelectedValue
        Catch ex As Exception

        End Try
        ' The department list stays empty until a company is picked. SelectedValue is then "", the
        ' Integer conversion throws, and departmentid keeps 0.
        Try
            departmentid = drpDepartment.SelectedValue
        Catch ex As Exception

        End Try
        Try
            designationid = drpDesignation.SelectedValue
        Catch ex As Exception

        End Try
        Try
            employementid = drpEmployment.SelectedValue
        Catch ex As Exception

        End Try

        ' TotalRecords starts at 0 and is passed only here, so any count used for paging below
        ' must come from this call.
        objEmpMngmnt.GetEmployeesListForLeaveSummary(dsEmps, companyid, departmentid, designationid, employementid, empid, empname, status, PageSize, PageNumber, TotalRecords, Session("SystemUserId"), " Id, EmployeeId, EmployeeName,CompanyName,  DepartmentName")

        Dim dsLeaveTypes As DataSet
        dsLeaveTypes = New DataSet
        objMaster.GetLeaveTypes(dsLeaveTypes)
        Dim dvLeaveTypes As DataView
        dvLeaveTypes = New DataView
        dvLeaveTypes = dsLeaveTypes.Tables(0).DefaultView

        ' Adds one column per LeaveTypeCode and sets it to 0 in every employee row. Cells that the
        ' loaders never fill therefore show 0 rather than blank. Two leave types with the same
        ' code would make Columns.Add throw.
        For i = 0 To dsLeaveTypes.Tables(0).Rows.Count - 1 Step 1
            dsEmps.Tables(0).Columns.Add(dsLeaveTypes.Tables(0).Rows(i).Item("LeaveTypeCode"))
            For k = 0 To dsEmps.Tables(0).Rows.Count - 1 Step 1
                Dim drv As DataRowView = dsEmps.Tables(0).DefaultView(k)
                drv.Item(dsEmps.Tables(0).Columns.IndexOf(dsLeaveTypes.Tables(0).Rows(i).Item("LeaveTypeCode"))) = 0
            Next
        Next
        ' One LoadEmployeeLeaveSummaryByFilter call is made per employee row on the page, so a
        ' page size of 100 means 100 calls. If no radio item is selected, every leave column stays
        ' 0.
        For k = 0 To dsEmps.Tables(0).Rows.Count - 1 Step 1
            Dim dsEmpLeaveRecords As DataSet
            dsEmpLeaveRecords = New DataSet
            objEmpMngmnt.LoadEmployeeLeaveSummaryByFilter(dsEmpLeaveRecords, drpYear.SelectedValue, dsEmps.Tables(0).Rows(k).Item("ID").ToString)

            If rbtn_Leaves.Items(0).Selected Then
                loadTakenByFilter(dsEmps, k, dsEmpLeaveRecords.Tables(0).DefaultView, dsLeaveTypes.Tables(0).DefaultView)
            ElseIf rbtn_Leaves.Items(1).Selected Then
                loadBalnceByFilter(dsEmps, k, dsEmpLeaveRecords.Tables(0).DefaultView, dsLeaveTypes.Tables(0).DefaultView)
            ElseIf rbtn_Leaves.Items(2).Selected Then
                loadAllowedByFilter(dsEmps, k, dsEmpLeaveRecords.Tables(0).DefaultView, dsLeaveTypes.Tables(0).DefaultView)
            End If

        Next


        resultTable = dsEmps

        grid1.DataSource = dsEmps
        grid1.DataBind()
        Session("TotalRecords") = TotalRecords
        ' CInt rounds to the nearest even number, so the next check adds the last page. With 250
        ' records and 100 per page, 2.5 rounds to 2 and 250 > 200 gives 3. With 260 records, 2.6
        ' rounds to 3 and the check adds nothing.
        Dim totalPages As Integer = CInt(TotalRecords / PageSize)
        If TotalRecords > totalPages * PageSize Then
            totalPages = totalPages + 1
        End If
        Session("TotalPages") = totalPages

    End Sub


    ''' <summary>
    ''' For each leave type, scans the employee's records for the first one with the same
    ''' LeaveTypeId and writes its LeavesAllocated. If the employee has records for types 1 and 3
    ''' only, type 2 gets its YearlyLimit. An employee with no records at all keeps 0 in every
    ''' column.
    ''' </summary>
    Private Sub loadAllowedByFilter(ByRef objempdataview As DataSet, ByVal empIndex As Integer, ByVal objleaverecordsdataview As DataView, ByVal objleavetype As DataView)

        For i = 0 To objleavetype.Count - 1 Step 1
            Dim dataManView As System.Data.DataRowView = objleavetype(i)
            Dim Index As Integer = objempdataview.Tables(0).Columns.IndexOf(dataManView("LeaveTypeCode"))

            If objleaverecordsdataview.Count > 0 Then
                Dim recordindex As Integer = 0
                While (objleaverecordsdataview.Count > recordindex)
                    If objleavetype(i).Item("LeaveTypeId") = objleaverecordsdataview(recordindex).Item("LeaveTypeId") Then
                        objempdataview.Tables(0).Rows(empIndex).Item(Index) = objleaverecordsdataview(recordindex).Item("LeavesAllocated")
                        Exit While
                    End If
                    recordindex = recordindex + 1
                End While
                ' recordindex equals Count only when the loop ran out without Exit While, which
                ' means no record matched this leave type.
                If objleaverecordsdataview.Count = recordindex Then
                    objempdataview.Tables(0).Rows(empIndex).Item(Index) = objleavetype(i).Item("YearlyLimit")
                End If
            End If
        Next


    End Sub
    ''' <summary>
    ''' Writes LeavesTaken from the first record matching each leave type. Leave types without a
    ''' matching record keep the 0 set in CreateGrid.
    ''' </summary>
    Private Sub loadTakenByFilter(ByRef objempdataview As DataSet, ByVal empIndex As Integer, ByVal objleaverecordsdataview As DataView, ByVal objleavetype As DataView)

        For i = 0 To objleavetype.Count - 1 Step 1
            Dim dataManView As System.Data.DataRowView = objleavetype(i)
            Dim Index As Integer = objempdataview.Tables(0).Columns.IndexOf(dataManView("LeaveTypeCode"))

            If objleaverecordsdataview.Count > 0 Then

                For j = 0 To objleaverecordsdataview.Count - 1 Step 1
                    If objleavetype(i).Item("LeaveTypeId") = objleaverecordsdataview(j).Item("LeaveTypeId") Then
                        objempdataview.Tables(0).Rows(empIndex).Item(Index) = objleaverecordsdataview(j).Item("LeavesTaken")
                        Exit For
                    End If

                Next
            End If
        Next

    End Sub
    Private Sub loadBalnceByFilter(ByRef objempdataview As DataSet, ByVal empIndex As Integer, ByVal objleaverecordsdataview As DataView, ByVal objleavetype As DataView)

        For i = 0 To objleavetype.Count - 1 Step 1
            Dim dataManView As System.Data.DataRowView = objleavetype(i)
            Dim Index As Integer = objempdataview.Tables(0).Columns.IndexOf(dataManView("LeaveTypeCode"))


            If objleaverecordsdataview.Count > 0 Then

                For j = 0 To objleaverecordsdataview.Count - 1 Step 1
                    If objleavetype(i).Item("LeaveTypeId") = objleaverecordsdataview(j).Item("LeaveTypeId") Then
                        ' Balance is allocated minus taken for the first matching record, for
                        ' example 12 - 4.5 = 7.5. CDbl allows fractional days.
                        objempdataview.Tables(0).Rows(empIndex).Item(Index) = CDbl(objleaverecordsdataview(j).Item("LeavesAllocated")) - CDbl(objleaverecordsdataview(j).Item("LeavesTaken"))
                        Exit For
                    End If

                Next
            End If
        Next

    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Choosing "- Select -" (id 0) empties the department list, which makes CreateGrid fall
        ' back to department 0. Any other company reloads its departments, which resets the
        ' department choice.
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
            drpDepartment.Items.Clear()
        Else
            Dim objMaster As FenreNorLibrary.Masters
            objMaster = New FenreNorLibrary.Masters()

            Dim dsMaster As DataSet
            dsMaster = New DataSet()
            objMaster.GetDepartments(drpCompny.SelectedValue, "", dsMaster)
            Dim drAllDept As DataRow = dsMaster.Tables(0).NewRow()
            drAllDept("DepartmentId") = 0
            drAllDept("DepartmentName") = "- Select -"
            dsMaster.Tables(0).Rows.InsertAt(drAllDept, 0)

            drpDepartment.DataSource = dsMaster
            drpDepartment.DataTextField = "DepartmentName"
            drpDepartment.DataValueField = "DepartmentId"
            drpDepartment.DataBind()


        End If

        ' The grid is rebuilt from page 1 because the result set has changed.
        btnFirst_Click(sender, e)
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
        Session("PageNumber") = Session("PageNumber") - 1
        ' Going back from page 1 stays on page 1. Next has no such guard; DoPaging caps the page
        ' at TotalPages.
        If Session("PageNumber") < 1 Then Session("PageNumber") = 1
        DoPaging()
    End Sub
    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Session("PageNumber") = Session("PageNumber") + 1
        DoPaging()
    End Sub
    Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click
        ' Uses the page count stored by the last CreateGrid, which may be stale if the filters
        ' changed since then.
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
        ' The clamped value is stored back in Session("PageNumber"), which CreateGrid reads, and
        ' it is clamped again once CreateGrid has counted the pages for the current filters.
        If PageNumber >= TotalPages Then PageNumber = TotalPages
        If PageNumber <= 0 Then PageNumber = 1
        Session("PageNumber") = PageNumber
        CreateGrid()
        TotalPages = CInt(Session("TotalPages"))
        ' A second query is made only when the current filters yield fewer pages than the stored
        ' count, so the grid shows the last real page instead of an empty one.
        If PageNumber > TotalPages AndAlso TotalPages > 0 Then
            PageNumber = TotalPages
            Session("PageNumber") = PageNumber
            CreateGrid()
        End If
        Dim TotalRecords As Integer = Session("TotalRecords")
        Dim PageSize As Integer = Session("PageSize")
        ' For example, page 3 of 250 records at 100 per page shows "Displaying 201 to 250 of 250
        ' records". With no records, the first index 1 exceeds 0 and is set to 0, giving "0 to 0
        ' of 0".
        Dim FirstRecordOnPage As Integer = (PageSize * (PageNumber - 1)) + 1
        If FirstRecordOnPage > TotalRecords Then
            FirstRecordOnPage = 0
        End If
        lblPage.Text = "Displaying " & FirstRecordOnPage & " to " & Math.Max(FirstRecordOnPage - 1, 0) + grid1.Rows.Count & " of " & TotalRecords & " records"
        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True
        ' A single page disables all four buttons, since page 1 is also the last page.
        If PageNumber = 1 Then
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If
        If PageNumber = TotalPages Then
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Switching between taken, balance and allowed changes every leave column, so the grid is
    ''' rebuilt from page 1.
    ''' </summary>
    Protected Sub rbtn_Leaves_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_Leaves.SelectedIndexChanged
        btnFirst_Click(sender, e)
    End Sub

    Protected Sub btnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim fileName As String = ""
        ' The file name follows the radio choice and the selected year. If nothing is selected,
        ' the name is empty.
        If rbtn_Leaves.Items(0).Selected Then
            fileName = "LeaveTakenSummary_ " & drpYear.SelectedValue & ".csv"
        ElseIf rbtn_Leaves.Items(1).Selected Then
            fileName = "CuurentLeaveSummaryBalance_ " & drpYear.SelectedValue & ".csv"
        ElseIf rbtn_Leaves.Items(2).Selected Then
            fileName = "LeaveSummaryAtYearBegin_ " & drpYear.SelectedValue & ".csv"
        End If


        ' Rebuilds only the current page from Session("PageNumber") and Session("PageSize"), so
        ' the CSV holds the rows on screen, not every matching record.
        CreateGrid()

        Response.Clear()
        Response.ContentType = "text/csv"
        Response.AddHeader("content-disposition", "attachment;filename=" & fileName)

        Dim s As New System.Text.StringBuilder()
        For i As Integer = 0 To resultTable.Tables(0).Columns.Count - 1
            s.Append(resultTable.Tables(0).Columns(i).ColumnName & ",")
        Next
        s.Append(Environment.NewLine)
        For r As Integer = 0 To resultTable.Tables(0).Rows.Count - 1
            For c As Integer = 0 To resultTable.Tables(0).Columns.Count - 1
                ' Data cells go through CsvField; header names are written as they are.
                s.Append(CsvField(resultTable.Tables(0).Rows(r).Item(c).ToString) & ",")
            Next
            s.Append(Environment.NewLine)
        Next

        Response.Write(s.ToString())
        Response.Flush()
        ' Ends the response so the page's own HTML is not appended to the CSV.
        Response.End()

    End Sub

    ''' <summary>
    ''' Quotes a field only when it contains a comma, a double quote, CR or LF, and doubles any
    ''' inner quotes. For example, a"b,c becomes "a""b,c", while plain text is returned unchanged.
    ''' </summary>
    Private Function CsvField(ByVal value As String) As String
        If value.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & value.Replace("""", """""") & """"
        End If
        Return value
    End Function

    Protected Sub btnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ' Passes the selected year to the import page in the query string.
        Response.Redirect("ImportEmployeesLeaveBalance.aspx?Year=" & drpYear.SelectedValue)
    End Sub

End Class
