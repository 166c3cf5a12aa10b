' Code-behind for a paged, filterable employee picker that hands the chosen employee IDs to the
' device-operations save page. Paging state lives in session: PageNumber, PageSize, TotalRecords
' and TotalPages. The navigation buttons change PageNumber and then call DoPaging. DoPaging calls
' CreateGrid, which queries with the current filters, rebinds the grid and recomputes the totals,
' then updates the label and enables or disables the buttons. btnOK collects the selected rows
' into a session list before redirecting.
Imports FenreNorLibrary
Imports OboutInc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Data
Imports Obout.Grid
Imports System.Collections.Generic

Partial Class AddEdit_SelectEmployees
    Inherits System.Web.UI.Page


    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Response.Redirect("~/AddEdit/AddDeviceOperations.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Adds an onLoad handler to the master page's body element so the client script wires up
        ' the grid checkboxes; the master must contain a control with ID "body" or this line
        ' throws.
        Dim body As HtmlGenericControl = TryCast(Master.FindControl("body"), HtmlGenericControl)
        body.Attributes.Add("onLoad", "assignEventsToCheckboxes();")

        ' This runs on every request, postbacks included, so the grid is rebound before any button
        ' handler runs; PageNumber is set to 1 only on the first load.
        If Page.IsPostBack Then
            DoPaging()
        Else
            ' This runs before LoadDropDownList below, so the first grid load has empty dropdowns
            ' and queries with company and department 0.
            btnFirst_Click(sender, e)
        End If

        If (Not Page.IsPostBack) Then
            ' Reset to an empty string here, while btnOK stores a List(Of String), so any reader
            ' of this key must handle both types.
            HttpContext.Current.Session("EmployeeIdList") = ""
            lblOpId.Text = 0
            LoadDropDownList()
        End If
    End Sub

    ''' <summary>
    ''' Public entry point that rebinds from page 1 with the current filters.
    ''' </summary>
    Public Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs)
        btnFirst_Click(sender, e)
    End Sub

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub

    Protected Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFirst.Click
        Session("PageNumber") = 1

        DoPaging()
    End Sub

    Protected Sub btnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrev.Click
        ' Floored at 1 below; there is no upper bound here, so DoPaging's clamp covers overshoot.
        Session("PageNumber") = Session("PageNumber") - 1
        If Session("PageNumber") < 1 Then Session("PageNumber") = 1

        DoPaging()
    End Sub

    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        Session("PageNumber") = Session("PageNumber") + 1

        DoPaging()
    End Sub

    Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLast.Click
        ' Uses the TotalPages computed by the previous CreateGrid, before the filters are
        ' re-queried.
        Session("PageNumber") = Session("TotalPages")

        DoPaging()
    End Sub

    Protected Sub btnPageSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPageSize.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub

    Public Sub DoPaging()

        Dim _page As Integer = Session("PageNumber")
        Dim TotalPages As Integer = Session("TotalPages")

        ' The clamp applies only to the local copy used for the label and button states;
        ' CreateGrid reads PageNumber straight from session.
        If (_page >= TotalPages) Then _page = TotalPages
        If (_page <= 0) Then _page = 1

        CreateGrid()

        ' TotalPages could change after refreshing the grid
        TotalPages = Session("TotalPages")

        Dim _rowCount As Integer = Session("TotalRecords")
        Dim _pageSize As Integer = Session("PageSize")
        Dim _firstRecord As Integer = _pageSize * (_page - 1) + 1
        If _firstRecord > _rowCount Then _firstRecord = TotalPages

        ' The upper bound adds the rows actually bound to the first record, e.g. page 2, size 100,
        ' 40 rows shows "101 to 140".
        lblPage.Text = "Displaying " & _firstRecord & " to " & (Math.Max(_firstRecord - 1, 0) + Dg_Employees.Rows.Count) & " of " & _rowCount & " records"

        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True

        If _page = 1 Then
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If

        ' With a single page, this and the block above disable all four buttons.
        If _page = TotalPages Then
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If
    End Sub

    Public Sub CreateGrid()
        Dim _EmployeeManagement As New EmployeeManagement()
        Dim _dsEmployee As New DataSet()

        Dim iCompanyId As Int32 = 0
        Dim iDepartmentId As Int32 = 0
        Dim iDesignationId As Int32 = 0
        Dim iBranchId As Int32 = 0
        Dim strEmployeeId As String = txtId.Text
        Dim strEmployeeName As String = txtName.Text
        Dim strEmployeeStatus As String = drpStatus.SelectedValue
        Dim _pageNumber As Integer = Session("PageNumber")

        Dim _lastPage As Integer = 0

        Dim _pageSize As Integer
        Try
            ' Non-numeric or zero input falls back to 100 rows per page.
            _pageSize = CInt(txtPageSize.Text)
            If _pageSize = 0 Then _pageSize = 100
        Catch ex As Exception
            _pageSize = 100
        End Try

        Session("PageSize") = _pageSize


        ' A failed conversion leaves 0, the same value as the "- Select -" placeholder row.
        Try : iCompanyId = CInt(drpCompny.SelectedValue)
        Catch ex As Exception : End Try
        Try : iDepartmentId = CInt(drpDepartment.SelectedValue)
        Catch ex As Exception : End Try

        ' _lastPage starts at 0 and is read after this call as the total record count for the
        ' filters.
        _EmployeeManagement.GetEmployeesList(_dsEmployee, iCompanyId, iDepartmentId, 0, 0, strEmployeeId, strEmployeeName, strEmployeeStatus, _pageSize, _pageNumber, _lastPage, CInt(Session("SystemUserId")), " Id, EmployeeId, EmployeeName,CompanyName,  DepartmentName, Designation, EmploymentType, DOJ, DOC, DOR,  DOB, Shift, AttendanceRule, CardNumber, NumberOfFingerprint, FaceCount,EmployeeStatus")


        Dg_Employees.DataSource = _dsEmployee
        Dg_Employees.DataBind()
        Session("TotalRecords") = _lastPage
        ' Assigning the Double quotient to an Integer rounds it, so the remainder check below
        ' corrects a round-down, e.g. 250/100 = 2.5 gives 2, then 250 > 200 makes it 3.
        Dim _TotalPages As Integer = _lastPage / _pageSize

        'if there is any remainder then add one more page
        If _lastPage > (_TotalPages * _pageSize) Then _TotalPages += 1

        Session("TotalPages") = _TotalPages
    End Sub

    Sub LoadDropDownList()
        Dim _Masters As New Masters()
        Dim _ds As New DataSet()
        _Masters.GetCompanies(_ds, CInt(Session("SystemUserId")))
        ' Inserts a placeholder at index 0 with value 0, which drpCompny_SelectedIndexChanged
        ' treats as no company chosen.
        Dim row As DataRow = _ds.Tables(0).NewRow()
        row("CompanyId") = 0
        row("CompanyName") = "- Select -"
        _ds.Tables(0).Rows.InsertAt(row, 0)
        drpCompny.DataSource = _ds
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()
        drpCompny.SelectedValue = 0
    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCompny.SelectedIndexChanged
        Dim _Masters As New Masters()
        Dim _ds As New DataSet()
        ' Choosing the placeholder empties the department list instead of querying departments.
        If (drpCompny.SelectedValue = 0) Then
            drpDepartment.DataSource = Nothing
            drpDepartment.Items.Clear()
            Return
        End If
        _Masters.GetDepartments(drpCompny.SelectedValue, "", _ds)
        Dim row As DataRow = _ds.Tables(0).NewRow()
        row("DepartmentId") = 0
        row("DepartmentName") = "- Select -"
        _ds.Tables(0).Rows.InsertAt(row, 0)
        drpDepartment.DataSource = _ds
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        ' Stops with a message when the grid reports no selection.
        If (Dg_Employees.SelectedRecords Is Nothing) Then
            ltlMessage.Text = "Please select atleast one user"
            Return
        End If

        Dim _List As New List(Of String)
        ' Each selected record is a Hashtable keyed by column name; the EmployeeId column is
        ' collected, not the Id column.
        For Each record As Hashtable In Dg_Employees.SelectedRecords
            _List.Add(record("EmployeeId").ToString())
        Next

        ' Replaces the empty-string value set on first load; the save page reads this list after
        ' the redirect.
        HttpContext.Current.Session("EmployeeIdList") = _List
        Response.Redirect("~/AddEdit/SaveDeviceOperations.aspx")

    End Sub
End Class
