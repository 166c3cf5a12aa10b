' Lets a user pick employees from a filtered, paged grid and add a punch record for each selected
' one, on a chosen date and device. Paging state is shared through the Session keys PageNumber,
' TotalPages, TotalRecords and PageSize. Navigation handlers move PageNumber, and DoPaging clamps
' it and calls CreateGrid. CreateGrid fetches that page and writes the totals back, and DoPaging
' then updates the label and buttons. On OK, the chosen date is checked against the freeze flag
' before any record is added.
Imports Obout.Grid
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class AddEdit_AddPunchRecord
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Filled from lblLogId just before records are added and passed unchanged to every
    ''' AddEmployeePunchRecord call; lblLogId is set to 0 on first load.
    ''' </summary>
    Public LogId As Integer

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("~/PunchRecords.aspx")
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This runs on every request, postbacks included, so the master page's body always carries
        ' the client-side checkbox wiring script.
        Dim attributeBody As HtmlGenericControl = TryCast(Master.FindControl("body"), HtmlGenericControl)
        attributeBody.Attributes.Add("onLoad", "assignEventsToCheckboxes();")
        ' The first grid page is filled only on the first load; paging handlers rebuild it for their own page.
        If Not IsPostBack Then
            btnFirst_Click(sender, e)
            lblLogId.Text = 0

            ' Fills the company and device lists once; later selections survive postbacks through
            ' the controls' own state.
            LoadDropDownList()
            calLogeDate.SelectedDate = DateTime.Now

        End If
    End Sub
    ''' <summary>
    ''' Has an event-handler signature so it can be wired as a callback, and always returns the grid
    ''' to page 1.
    ''' </summary>
    Public Sub RebindGrid(sender As [Object], e As EventArgs)
        btnFirst_Click(sender, e)

    End Sub
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objMasters As New FenreNorLibrary.Masters
        Dim Retval As Integer = 0

        objMasters.CheckIsFreezed(Me.calLogeDate.SelectedDate.ToString("yyyy-MM-dd"), Retval)
        ' A Retval of exactly 1 marks the day as frozen and stops the handler before any employee
        ' is processed.
        If Retval = 1 Then
            Me.ltlMessage.Text = "Can't add/edit punch record for the day " & Me.calLogeDate.SelectedDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " as attendance is already freezed."
            Exit Sub
        End If


        If Dg_Employees.SelectedRecords Is Nothing Then

            Me.ltlMessage.Text = "Please select Employee first"

        Else

            Dim objAttendance As New FenreNorLibrary.EmployeeManagement
            LogId = CType(Me.lblLogId.Text, Integer)

            Dim id As Hashtable
            Dim filePath As Integer
            Dim DuplicateFound As Integer = 0

            ' Each selected grid record is a Hashtable keyed by column name, so the employee key
            ' is read by its "EmployeeId" column.
            For Each id In Dg_Employees.SelectedRecords

                ' filePath is reset before each call; DuplicateFound keeps whether any call found a duplicate.
                filePath = 0

                ' In the code text, single quotes are removed and each "#" becomes "@123456" (for
                ' example "a#b'c" is sent as "a@123456bc"); the current time and the constant 1
                ' are passed with it.
                objAttendance.AddEmployeePunchRecord(id("EmployeeId").ToString(), Me.drpDeviceName.SelectedValue, calLogeDate.SelectedDate, txtCode.Text.Replace("'", "").Replace("#", "@123456"), DateTime.Now, 1, LogId, filePath, Session.Item("SystemUserId"))
                If filePath = 1 Then DuplicateFound = 1

            Next


            ' The loop never stops early, so on a duplicate the other selected employees have
            ' still been submitted; only success disables OK, so after an error the button stays
            ' usable.
            If DuplicateFound = 1 Then
                Me.ltlMessage.Text = "Error: Duplicate Record."
                Exit Sub
            Else
                Me.ltlMessage.Text = "Punch details added successfully."
                btnOK.Enabled = False

            End If

        End If
    End Sub
    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' Go reapplies the current filters starting from page 1.
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)


    End Sub
    Protected Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        Session("PageNumber") = 1
        DoPaging()
    End Sub
    Protected Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        ' Session values are Objects, so this arithmetic is late-bound; Prev clamps to 1 itself,
        ' while Next relies on DoPaging to clamp at TotalPages.
        Session("PageNumber") = Session("PageNumber") - 1
        If Session("PageNumber") < 1 Then Session("PageNumber") = 1
        DoPaging()
    End Sub
    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Session("PageNumber") = Session("PageNumber") + 1
        DoPaging()
    End Sub
    Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click
        ' Uses the TotalPages stored by the previous CreateGrid run.
        Session("PageNumber") = Session("TotalPages")
        DoPaging()
    End Sub
    Protected Sub btnPageSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPageSize.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub
    Public Sub DoPaging()
        Dim PageNumber As Integer = Session("PageNumber")
        Dim TotalPages As Integer = Session("TotalPages")
        ' The clamp uses the previous fetch's total: page 7 of 5 becomes 5, and with no records (0
        ' pages) it falls to 0 and then to 1.
        If PageNumber >= TotalPages Then PageNumber = TotalPages
        If PageNumber <= 0 Then PageNumber = 1
        Session("PageNumber") = PageNumber
        CreateGrid()
        ' Re-read because CreateGrid has just recomputed it for the current filters.
        TotalPages = Session("TotalPages")
        Dim TotalRecords As Integer = Session("TotalRecords")
        Dim PageSize As Integer = Session("PageSize")
        ' With PageSize 100 and page 3 this gives 201; if only 150 records exist it becomes 0, and
        ' Math.Max keeps the end figure from going negative.
        Dim FirstRecordOnPage As Integer = (PageSize * (PageNumber - 1)) + 1
        If FirstRecordOnPage > TotalRecords Then FirstRecordOnPage = 0
        lblPage.Text = "Displaying " & FirstRecordOnPage & " to " & Math.Max(FirstRecordOnPage - 1 + Dg_Employees.Rows.Count, 0) & " of " & TotalRecords & " records"

        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True
        ' Both checks can apply, so a single page disables all four buttons.
        If PageNumber = 1 Then
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If
        If PageNumber >= TotalPages Then
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If
    End Sub
    Public Sub CreateGrid()

        Dim objEmp As New FenreNorLibrary.EmployeeManagement
        Dim dst As New DataSet
        Dim CompanyId As Integer = 0
        Dim DepartmentId As Integer = 0
        Dim EmployeeId As Integer = 0
        Dim SubCompanyId As Integer = 0
        Dim status As String = Me.txtId.Text
        Dim status1 As String = Me.txtName.Text
        Dim status2 As String = Me.drpStatus.SelectedValue
        Dim PageNumber As Integer = Session("PageNumber")
        Dim TotalRecords As Integer = 0
        Dim PageSize As Integer
        Try
            ' A blank or non-numeric size throws and falls back to 100, as does 0, which also
            ' keeps the page-count division off zero.
            PageSize = txtPageSize.Text
            If PageSize = 0 Then PageSize = 100
        Catch ex As Exception
            PageSize = 100
        End Try
        Session("PageSize") = PageSize
        Try
            ' An empty or unconvertible selection (such as a cleared department list) leaves the
            ' id at 0.
            CompanyId = drpCompny.SelectedValue
        Catch ex As Exception
        End Try
        Try
            DepartmentId = drpDepartment.SelectedValue

        Catch ex As Exception
        End Try

        ' Paging happens in the data call: it takes the page size and number and returns the
        ' overall TotalRecords alongside the requested column list.
        objEmp.GetEmployeesList(dst, CompanyId, DepartmentId, 0, 0, status, status1, status2, PageSize, PageNumber, TotalRecords, Session.Item("SystemUserId"), " Id, EmployeeId, EmployeeName,CompanyName,  DepartmentName, Designation, EmploymentType, DOJ, DOC, DOR,  DOB, Shift, AttendanceRule, CardNumber, NumberOfFingerprint, FaceCount,EmployeeStatus")

        Me.Dg_Employees.DataSource = dst
        Me.Dg_Employees.DataBind()
        Session("TotalRecords") = TotalRecords
        ' "/" yields a Double that is rounded to Integer, so 250/100 = 2.5 rounds to 2 and the
        ' next line adds a page to make 3.
        Dim TotalPages As Integer = TotalRecords / PageSize
        If TotalRecords > (TotalPages * PageSize) Then TotalPages = TotalPages + 1
        Session("TotalPages") = TotalPages

    End Sub
    Public Sub LoadDropDownList()


        Dim objMasters As New FenreNorLibrary.Masters

        Dim ds As New DataSet
        objMasters.GetCompanies(ds, Session.Item("SystemUserId"))
        Dim rw As DataRow
        ' A placeholder row with id 0 goes first; the company change handler treats value 0 as no
        ' company chosen.
        rw = ds.Tables(0).NewRow()
        rw("CompanyId") = 0
        rw("CompanyName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(rw, 0)
        drpCompny.DataSource = ds
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()
        drpCompny.SelectedValue = 0

        Me.lblLogId.Text = 0
        Dim objDevice As New FenreNorLibrary.DeviceManagement

        Dim dsDevice As New DataSet
        ' No placeholder is added here, so the first device listed is selected by default.
        objDevice.GetDeviceList(dsDevice, 0, "", "", "", "", "", "")

        Me.drpDeviceName.DataSource = dsDevice
        Me.drpDeviceName.DataTextField = "DeviceName"
        Me.drpDeviceName.DataValueField = "DeviceId"
        Me.drpDeviceName.DataBind()

    End Sub
    Protected Sub drpCompny_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCompny.SelectedIndexChanged
        ' Emptying the department list makes CreateGrid fall back to DepartmentId 0.
        If drpCompny.SelectedValue = 0 Then
            Me.drpDepartment.DataSource = Nothing
            Me.drpDepartment.Items.Clear()
            Exit Sub
        End If
        Dim objMasters As New FenreNorLibrary.Masters


        Dim ds As New DataSet
        objMasters.GetDepartments(drpCompny.SelectedValue, "", ds)
        Dim rw As DataRow
        rw = ds.Tables(0).NewRow()
        rw("DepartmentId") = 0
        rw("DepartmentName") = "- Select -"
        ds.Tables(0).Rows.InsertAt(rw, 0)
        Me.drpDepartment.DataSource = ds
        Me.drpDepartment.DataTextField = "DepartmentName"
        Me.drpDepartment.DataValueField = "DepartmentId"
        Me.drpDepartment.DataBind()
    End Sub
End Class
