' Lists employees one page at a time, filtered by code, name, status, company and department, and
' adds on-duty records for the employees picked in that grid. Paging state is kept in the session
' as PageNumber, PageSize, TotalRecords and TotalPages. Each navigation handler sets PageNumber
' and then calls DoPaging. DoPaging clamps the page, calls CreateGrid to fetch rows and recompute
' the totals, then updates the label and buttons. btnOK_Click checks the dates, frozen days,
' approved date and times before adding one record per selected employee.
Imports Obout.Grid

Partial Public Class AddEdit_AddODRecord
    Inherits System.Web.UI.Page

#Region "EVENTS"
    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Response.Redirect("~/ODRecords.aspx")
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The onLoad hook is added on every request, postbacks included, not only on the first
        ' load.
        Dim Body As Web.UI.HtmlControls.HtmlGenericControl = TryCast(Master.FindControl("body"), Web.UI.HtmlControls.HtmlGenericControl)
        'add the javascript event to the body
        Body.Attributes.Add("onLoad", "assignEventsToCheckboxes();")
        ' The first grid page, drop-down items and default dates are filled only once, and view
        ' state keeps them across postbacks.
        If Not IsPostBack Then
            ' The grid is filled before the drop-downs, so the company and department conversions
            ' in CreateGrid fail and both filters fall back to 0. TotalPages is also unset here,
            ' so DoPaging clamps the page to 0 and then back to 1.
            btnFirst_Click(sender, e)
            LoadDropDownList()
            calfromDate.SelectedDate = DateTime.Now
            calToDate.SelectedDate = DateTime.Now
        End If
    End Sub
    ''' <summary>
    ''' Any caller of this public method goes back to page 1 with the current filters.
    ''' </summary>
    Public Sub RebindGrid(sender As Object, e As EventArgs)
        btnFirst_Click(sender, e)
    End Sub
    Protected Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub
    Protected Sub btnFirst_Click(sender As Object, e As EventArgs) Handles btnFirst.Click
        Session("PageNumber") = 1
        DoPaging()
    End Sub
    Protected Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        ' Previous never goes below 1, but Next adds without a ceiling and relies on DoPaging to
        ' clamp it.
        Session("PageNumber") = Session("PageNumber") - 1
        If Session("PageNumber") < 1 Then Session("PageNumber") = 1
        DoPaging()
    End Sub
    Protected Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Session("PageNumber") = Session("PageNumber") + 1
        DoPaging()
    End Sub
    Protected Sub btnLast_Click(sender As Object, e As EventArgs) Handles btnLast.Click
        ' This is the total from the last CreateGrid run, so after a filter change DoPaging clamps
        ' against that older count.
        Session("PageNumber") = Session("TotalPages")
        DoPaging()
    End Sub
    Protected Sub btnPageSize_Click(sender As Object, e As EventArgs) Handles btnPageSize.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub
    Public Sub DoPaging()
        Dim PageNumber As Integer = CInt(Session("PageNumber"))
        Dim TotalPages As Integer = CInt(Session("TotalPages"))
        ' The upper clamp runs before the lower one, so a TotalPages of 0 still gives page 1.
        If PageNumber >= TotalPages Then PageNumber = TotalPages
        If PageNumber <= 0 Then PageNumber = 1
        Session("PageNumber") = PageNumber

        CreateGrid()

        ' This is read again because CreateGrid has just recomputed it for the current filters.
        TotalPages = CInt(Session("TotalPages"))
        Dim TotalRecords As Integer = CInt(Session("TotalRecords"))
        Dim PageSize As Integer = CInt(Session("PageSize"))
        ' With PageSize 100, page 3, 250 records and 50 rows shown, this gives "Displaying 201 to
        ' 250 of 250". With no records, StartRecord 1 exceeds 0 and the label reads "0 to 0 of 0".
        Dim StartRecord As Integer = PageSize * (PageNumber - 1) + 1
        If StartRecord > TotalRecords Then StartRecord = 0
        lblPage.Text = "Displaying " & StartRecord & " to " & Math.Max(StartRecord - 1 + Dg_Employees.Rows.Count, 0) & " of " & TotalRecords & " records"

        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True

        If PageNumber = 1 Then
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If
        ' If there is only one page, both button pairs end up disabled.
        If PageNumber >= TotalPages Then
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If
    End Sub
    Protected Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If calfromDate.SelectedDate > calToDate.SelectedDate Then
            ltlMessage.Text = "From date of OD record cannot be greater than To Date."
            Return
        End If
        If Dg_Employees.SelectedRecords Is Nothing Then
            ltlMessage.Text = "Please select Employee first"
            Return
        End If
        Dim MastersObj As New FenreNorLibrary.Masters()
        Dim IsFreezed As Integer = 0
        Dim d As DateTime = calfromDate.SelectedDate
        ' Each day from the start date to the end date, inclusive, is checked. The first frozen
        ' day stops the save before anything is added.
        While d <= calToDate.SelectedDate
            MastersObj.CheckIsFreezed(d.ToString("yyyy-MM-dd"), IsFreezed)
            If IsFreezed = 1 Then
                ltlMessage.Text = "Can't add/edit OD record for the day " & d.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " as attendance is already freezed."
                Return
            End If
            d = d.AddDays(1)
        End While
        ' 1900-01-01 is sent when the approved date is blank.
        Dim ApprovedDate As DateTime = CDate("1900-01-01")
        ' CDate parses with the current culture. Blank text also throws here, but it is accepted
        ' and keeps the 1900-01-01 value.
        Try
            ApprovedDate = CDate(txtApprovedDate.Text)
        Catch ex As Exception
            If txtApprovedDate.Text.Trim() <> "" Then
                ltlMessage.Text = "Approved date is not valid."
                Exit Sub
            End If
        End Try
        Dim IsDuplicate As Integer = 0

        ' Both times use today's date and only the hour and minute drop-downs. For example, 09:30
        ' to 17:15 gives 465 minutes. An out time past midnight, or equal to the in time, gives 0
        ' or fewer minutes and is rejected.
        Dim StartTime As New DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, CInt(drpInTimeHr.SelectedValue), CInt(drpInTimeMin.SelectedValue), 0)
        Dim EndTime As New DateTime(StartTime.Year, StartTime.Month, StartTime.Day, CInt(drpOutTimeHr.SelectedValue), CInt(drpOutTimeMin.SelectedValue), 0)
        Dim ts As TimeSpan
        ts = EndTime - StartTime
        Dim TotalMinutes As Integer = CInt(ts.TotalMinutes)
        If TotalMinutes <= 0 Then
            ltlMessage.Text = "In time must be less than Out time."
            Return
        End If
        Dim EmployeeMgmt As New FenreNorLibrary.EmployeeManagement()
        Dim DuplicateFound As Integer = 0
        ' Each selected row is a Hashtable. Its "Id" key comes from the Id column, which is first
        ' in the column list CreateGrid requests.
        For Each hRow As Hashtable In Dg_Employees.SelectedRecords
            Dim LastId As Integer = 0
            ' This is reset for each employee; DuplicateFound keeps whether any of them was a duplicate.
            ' Records for the other employees are still added when a duplicate is reported.
            IsDuplicate = 0
            ' One call covers the whole date range for each employee. Apostrophes are removed from
            ' the free-text fields and "#" is replaced with "@123456" before they are sent.
            EmployeeMgmt.AddEmployeeOnDutyRecord(CInt(hRow("Id").ToString()), calfromDate.SelectedDate, calToDate.SelectedDate, StartTime, EndTime, TotalMinutes, txtReason.Text.Replace("'", "").Replace("#", "@123456"), drpOnDutyStatus.SelectedValue, txtApprovedBy.Text.Replace("'", "").Replace("#", "@123456"), ApprovedDate.ToString("yyyy-MM-dd"), txtRemark.Text.Replace("'", "").Replace("#", "@123456"), LastId, IsDuplicate, CInt(Session("SystemUserId")))
            If IsDuplicate = 1 Then DuplicateFound = 1
        Next
        If DuplicateFound = 1 Then
            ltlMessage.Text = "Error: Duplicate Record."
            Return
        End If
        ltlMessage.Text = "OD details added successfully."
        ' The button is disabled only on full success, so after a duplicate result it stays
        ' enabled.
        btnOK.Enabled = False
    End Sub
#End Region

#Region "CREATE GRID"
    Public Sub CreateGrid()
        Dim EmployeeMgmt As New FenreNorLibrary.EmployeeManagement()
        Dim ds As New DataSet
        Dim CompanyId As Integer = 0
        Dim DepartmentList As Integer = 0
        Dim DesignationID As Integer = 0
        Dim EmploymentTypeID As Integer = 0
        Dim Code As String = txtId.Text
        Dim Name As String = txtName.Text
        Dim EmployeeStatus As String = drpStatus.SelectedValue
        Dim PageNumber As Integer = CInt(Session("PageNumber"))
        Dim TotalRecords As Integer = 0
        Dim PageSize As Integer
        Try
            ' A page size that is non-numeric or 0 falls back to 100.
            PageSize = CInt(txtPageSize.Text)
            If PageSize = 0 Then PageSize = 100
        Catch ex As Exception
            PageSize = 100
        End Try
        Session("PageSize") = PageSize
        Try
            ' An empty or non-numeric selection leaves the filter at 0, and so does the "- Select
            ' -" row.
            CompanyId = CInt(drpCompny.SelectedValue)
        Catch ex As Exception
        End Try
        Try
            DepartmentList = CInt(drpDepartment.SelectedValue)
        Catch ex As Exception
        End Try
        ' Designation and employment type are always sent as 0. The last argument is the column
        ' list that the grid binds to.
        EmployeeMgmt.GetEmployeesList(ds, CompanyId, DepartmentList, 0, 0, Code, Name, EmployeeStatus, PageSize, PageNumber, TotalRecords, CInt(Session("SystemUserId")), " Id, EmployeeId, EmployeeName,CompanyName,  DepartmentName, Designation, EmploymentType, DOJ, DOC, DOR,  DOB, Shift, AttendanceRule, CardNumber, NumberOfFingerprint, FaceCount,EmployeeStatus")
        Dg_Employees.DataSource = ds
        Dg_Employees.DataBind()
        Session("TotalRecords") = TotalRecords
        ' CInt rounds halves to even, which is why the check below is needed. For example, 250/100
        ' = 2.5 rounds to 2, and since 250 > 200 it becomes 3. For 350/100 = 3.5 rounds to 4, and
        ' 350 is not greater than 400, so it stays 4.
        Dim TotalPages As Integer = CInt(TotalRecords / PageSize)
        If TotalRecords > TotalPages * PageSize Then
            TotalPages += 1
        End If
        Session("TotalPages") = TotalPages
    End Sub
#End Region

#Region "HELPER METHODS"
    Public Sub LoadDropDownList()
        Dim objMaster As New FenreNorLibrary.Masters()
        Dim ds As New DataSet
        objMaster.GetCompanies(ds, CInt(Session("SystemUserId")))
        ' The placeholder row uses id 0, the same value CreateGrid treats as no company filter.
        Dim dr As DataRow = ds.Tables(0).NewRow()
        dr("CompanyId") = 0
        dr("CompanyName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(dr, 0)
        drpCompny.DataSource = ds
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()
        drpCompny.SelectedValue = CStr(0)
        Dim i As Integer = 0

        ' Hours and minutes are added as two-digit text, and btnOK_Click turns them back into
        ' numbers with CInt.
        While i < 24
            If i < 10 Then
                drpInTimeHr.Items.Add("0" & i)
                drpOutTimeHr.Items.Add("0" & i)
            Else
                drpInTimeHr.Items.Add(CStr(i))
                drpOutTimeHr.Items.Add(CStr(i))
            End If
            i = i + 1
        End While

        i = 0
        While i < 60
            If i < 10 Then
                drpInTimeMin.Items.Add("0" & i)
                drpOutTimeMin.Items.Add("0" & i)
            Else
                drpInTimeMin.Items.Add(CStr(i))
                drpOutTimeMin.Items.Add(CStr(i))
            End If
            i = i + 1
        End While
    End Sub
    Protected Sub drpCompny_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Choosing the placeholder empties the department list, so CreateGrid's department
        ' conversion fails and the filter falls back to 0.
        If CDbl(drpCompny.SelectedValue) = 0 Then
            drpDepartment.DataSource = Nothing
            drpDepartment.Items.Clear()
            Return
        End If
        Dim objMaster As New FenreNorLibrary.Masters()
        Dim ds As New DataSet()
        objMaster.GetDepartments(CInt(drpCompny.SelectedValue), "", ds)
        Dim dr As DataRow = ds.Tables(0).NewRow()
        dr("DepartmentId") = 0
        dr("DepartmentName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(dr, 0)
        drpDepartment.DataSource = ds
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()
    End Sub

#End Region
End Class
