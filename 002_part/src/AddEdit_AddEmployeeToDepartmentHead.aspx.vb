Imports System.Collections.Generic
Imports System.Data
Imports FenreNorLibrary

Partial Class AddEdit_AddEmployeeToDepartmentHead
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sends the user back to the department-heads page, passing the Code and Name query values
    ''' URL-encoded so that spaces or ampersands in them survive the redirect.
    ''' </summary>
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("~/AddEdit/AddEditDepartmentHeads.aspx?code=" + Server.UrlEncode(Request.QueryString("Code").ToString) + "&Name=" + Server.UrlEncode(Request.QueryString("Name")) + "")
    End Sub

    ''' <summary>
    ''' The body onLoad hook is added on every request, postbacks included, so the client-side
    ''' checkbox wiring runs after each round trip. The grid and dropdowns are built only on the
    ''' first request and rely on view state afterwards.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objbody As System.Web.UI.HtmlControls.HtmlGenericControl
        objbody = TryCast(Master.FindControl("body"), System.Web.UI.HtmlControls.HtmlGenericControl)
        objbody.Attributes.Add("onLoad", "assignEventsToCheckboxes();")

        If Not IsPostBack Then
            ' The department code is kept HTML-encoded in the label, and LoadDropDownList and
            ' btnOK_Click both read it from there.
            lblDeptId.Text = Server.HtmlEncode(Request.QueryString("Code").ToString)
            ' The dropdowns must be bound before the first grid load, because CreateGrid reads the
            ' company and department selections.
            LoadDropDownList()
            btnFirst_Click(sender, e)
        End If
    End Sub


#Region "Controls"

    ''' <summary>
    ''' Public entry point that reloads the grid from page 1 with the current filters.
    ''' </summary>
    Public Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs)
        btnFirst_Click(sender, e)
    End Sub

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub

    Protected Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFirst.Click
        'set page number equal to first page
        Session("PageNumber") = 1

        'refill grid with new info
        DoPaging()
    End Sub

    ''' <summary>
    ''' Only the lower bound is clamped here. DoPaging clamps against the total page count.
    ''' </summary>
    Protected Sub btnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrev.Click
        'subtract page number by 1 and reload grid
        Session("PageNumber") -= 1
        If Session("PageNumber") < 1 Then
            Session("PageNumber") = 1
        End If

        'refill grid with new info
        DoPaging()
    End Sub

    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        'add page number by 1 and refill grid
        Session("PageNumber") += 1

        'refill grid with new info
        DoPaging()
    End Sub

    ''' <summary>
    ''' TotalPages is the count saved by the previous CreateGrid call, so it can be out of date if
    ''' the filters have changed since then.
    ''' </summary>
    Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLast.Click
        'set page number equal to total pages
        Session("PageNumber") = Session("TotalPages")

        'refill grid with new info
        DoPaging()
    End Sub

    Protected Sub btnPageSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPageSize.Click
        'set page number
        Session("PageNumber") = 1

        'refill gridx with new info
        btnFirst_Click(sender, e)
    End Sub

#End Region

#Region "Methods"

    Sub DoPaging()
        'grid paging logic

        Dim currentPage As Int32 = CInt(Session("PageNumber"))
        ' This is the page count from the previous load. It is read again after CreateGrid
        ' refreshes it.
        Dim totalPages As Int32 = CInt(Session("TotalPages"))

        ' The clamped currentPage is used only for the label and the button states below.
        ' CreateGrid reads Session("PageNumber") directly.
        If currentPage >= totalPages Then
            currentPage = totalPages
        End If
        If currentPage <= 0 Then
            currentPage = 1
        End If

        'refill the grid
        CreateGrid()

        totalPages = CInt(Session("TotalPages"))
        Dim totalRecords As Int32 = CInt(Session("TotalRecords"))
        Dim currentPageSize As Int32 = CInt(Session("PageSize"))

        ' With a page size of 10 and page 3, this gives 21, the number of the first row on the
        ' page.
        Dim displayCount As Int32 = (currentPageSize * (currentPage - 1)) + 1 '1, 11, 21...

        If displayCount > totalRecords Then
            displayCount = totalRecords
        End If

        ' The end of the range is the start minus one plus the rows actually bound. For example,
        ' 21 - 1 + 7 gives "21 to 27". With no records, displayCount becomes 0, Math.Max turns it
        ' into 1, and the label reads "0 to 0 of 0".
        lblPage.Text = "Displaying " + displayCount.ToString + " to " + ((Math.Max(displayCount, 1) - 1) + Dg_Employees.Rows.Count).ToString + " of " + totalRecords.ToString + " records"
        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True
        ' Being on the first page disables First and Prev, and being on the last page disables
        ' Next and Last. A single page disables all four.
        If currentPage = 1 Then
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If
        If currentPage = totalPages Then
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If
    End Sub

    Sub CreateGrid()
        Dim objEmpMgmt As New EmployeeManagement
        Dim ds As New DataSet
        Dim lngCoyId As Integer = 0
        Dim lngDeptId As Integer = 0
        Dim lngdept As Integer = 0
        Dim lngEmployeeId As Integer = 0
        Dim strCardNumber As String = txtId.Text
        Dim strNAME As String = txtName.Text
        Dim strStatus As String = drpStatus.SelectedValue
        Dim currentPage As Int32 = CInt(Session("PageNumber"))
        Dim totalRecords As Integer = 0

        Dim pageSize As Int32
        Try
            ' A non-numeric page size, or one that is zero, falls back to 100 rows.
            pageSize = CInt(txtPageSize.Text)
            If pageSize = 0 Then pageSize = 100
        Catch ex As Exception
            pageSize = 100
        End Try
        Session("PageSize") = pageSize


        ' An empty or non-numeric selection throws on the Integer conversion. The empty catch then
        ' leaves the filter at 0.
        Try
            lngCoyId = drpCompny.SelectedValue
        Catch ex As Exception

        End Try
        Try
            lngDeptId = drpDepartment.SelectedValue
        Catch ex As Exception

        End Try

        ' lngdept and lngEmployeeId stay 0 here. The final string is the column list requested for
        ' the grid.
        objEmpMgmt.GetEmployeesList(ds, lngCoyId, lngDeptId, lngdept, lngEmployeeId, strCardNumber, strNAME, strStatus, pageSize, currentPage, totalRecords, Session("SystemUserId"), " Id, EmployeeId, EmployeeName,CompanyName,  DepartmentName, Designation, EmploymentType, DOJ, DOC, DOR,  DOB, Shift, AttendanceRule, CardNumber, NumberOfFingerprint, FaceCount,EmployeeStatus")
        Dg_Employees.DataSource = ds
        Dg_Employees.DataBind()
        Session("TotalRecords") = totalRecords

        ' Converting the quotient to Int32 rounds to the nearest value, half to even, and the
        ' check below adds a page when rows are left over. For example, 25 records at 10 per page
        ' gives 2.5, which rounds to 2, and 25 > 20 makes it 3. 27 records gives 2.7, which rounds
        ' to 3, and no page is added.
        Dim totalPages As Int32 = CType(totalRecords / pageSize, Int32)
        If totalRecords > totalPages * pageSize Then
            totalPages = totalPages + 1
        End If
        Session("TotalPages") = totalPages
    End Sub
    Sub LoadDropDownList()

        'Bind Company DropDown

        Dim objMasters As New Masters
        Dim mySet As New DataSet
        ' The department's own record supplies its company, which is used below to preset the
        ' company dropdown.
        objMasters.GetDepartmentDetails(lblDeptId.Text, mySet)

        Dim ds As New DataSet
        objMasters.GetCompanies(ds, Session("SystemUserId"))
        ' Adds a placeholder row with value 0 at the top, which drpCompny_SelectedIndexChanged
        ' treats as "no company".
        Dim row As DataRow = ds.Tables(0).NewRow
        row("CompanyId") = 0
        row("CompanyName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(row, 0)
        drpCompny.DataSource = ds
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()


        ' When the department's company is found, the company dropdown is fixed to it and locked,
        ' and its departments are loaded. If the lookup has no rows or the value is not in the
        ' list, the placeholder is selected instead.
        Try
            drpCompny.SelectedValue = mySet.Tables(0).Rows(0).Item("CompanyId").ToString
            drpCompny.Enabled = False
            loadDepartment()
        Catch ex As Exception
            drpCompny.SelectedValue = 0
        End Try

    End Sub

#End Region

    Protected Sub drpCompny_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Choosing the placeholder empties the department list, so no stale departments stay
        ' selectable.
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
            drpDepartment.Items.Clear()
        Else
            loadDepartment()
        End If
    End Sub
    Sub loadDepartment()
        Dim objMasters As New Masters
        Dim MySet As New DataSet
        objMasters.GetDepartments(drpCompny.SelectedValue, "", MySet)
        ' Mirrors the company placeholder, so a department value of 0 means no department was
        ' chosen.
        Dim row As DataRow = MySet.Tables(0).NewRow
        row("DepartmentId") = 0
        row("DepartmentName") = "- Select -"
        MySet.Tables(0).Rows.InsertAt(row, 0)
        drpDepartment.DataSource = MySet
        drpDepartment.DataTextField = "DepartmentName"
        drpDepartment.DataValueField = "DepartmentId"
        drpDepartment.DataBind()


    End Sub

    Protected Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ltlMessage.Text = ""
        ' Each selected grid row's Id is registered as a head of the department held in lblDeptId,
        ' one call per row.
        If Dg_Employees.SelectedRecords Is Nothing Then

            ltlMessage.Text = "Please select atleast one employee"
        Else
            Dim objMasters As New Masters
            Dim objListCheck As New List(Of String)
            For Each objHash As Hashtable In Dg_Employees.SelectedRecords
                objMasters.AddEditDepartmentHeads(lblDeptId.Text, objHash("Id").ToString)
            Next
            ltlMessage.Text = "Department heads added."
        End If
    End Sub
End Class
