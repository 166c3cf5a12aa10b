' Shows a paged grid of punch log records, filtered by a date range, company, department, employee
' id and name, and log type. Paging state lives in session under the keys PageNumber, PageSize,
' TotalPages and TotalRecords. Each navigation button changes PageNumber and then calls DoPaging.
' DoPaging clamps the page, calls CreateGrid to query and bind that page and refresh the totals,
' then updates the label and the button states. Choosing a company reloads the department list.
Imports System
Imports System.Web
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing
Imports System.Web.Caching
Imports System.Web.Profile
Imports System.Web.Security
Imports System.Web.SessionState
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls.WebParts

Partial Public Class PunchRecords
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs only on the first request, because postbacks keep the filter controls' state. It fills
    ''' the companies, sets the date range to the last 30 days, sets the edit and delete session
    ''' flags, and shows page one.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If IsPostBack = False Then

            LoadDropDownList()

            ' Midnight today, so the from date is 30 days before midnight, while the to date keeps
            ' the current time of day.
            Dim todayDate As DateTime = New DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, 0, 0, 0, 0)

            'to, from dates initialization
            calFrom.SelectedDate = todayDate.AddDays(-30)
            calTo.SelectedDate = DateTime.Now

            Session("PunchEdit") = "Edit"
            Session("PunchDelete") = "Delete"
            ' Only users with MainAdmin or chkManagePunchRecords keep the "Edit" and "Delete"
            ' flags; for everyone else both flags become empty strings.
            If Not Session("LoggedInUserPermissions").Contains("MainAdmin") Then
                If Not Session("LoggedInUserPermissions").Contains("chkManagePunchRecords") Then
                    Session("PunchEdit") = ""
                    Session("PunchDelete") = ""
                End If
            End If

            btnFirst_Click(sender, e)
        End If

    End Sub


    ''' <summary>
    ''' Reads every filter from the controls and the page number from session, queries one page into
    ''' the grid, then stores TotalRecords and TotalPages for DoPaging.
    ''' </summary>
    Public Sub CreateGrid()
        Dim objClass As New FenreNorLibrary.EmployeeManagement
        Dim objDs As New DataSet
        Dim companyId, departmentId, areaId As Integer
        companyId = 0
        departmentId = 0
        Dim EmployeeId, EmployeeName As String
        EmployeeId = txtId.Text
        EmployeeName = txtName.Text
        ' areaId is never assigned, so it is passed as 0.
        Dim pagesize As Integer = 500000
        Dim pageNumber As Integer = Session("PageNumber")
        Dim totalRecordsCount As Integer = 0

        Dim frmDate, toDate As DateTime

        'from, to date
        frmDate = calFrom.SelectedDate()
        toDate = calTo.SelectedDate()

        Try 'page size
            ' A page size of zero or text that doesn't convert becomes 100, and the result is
            ' saved in session for DoPaging's label arithmetic.
            pagesize = CType(txtPageSize.Text, Integer)
            If pagesize = 0 Then
                pagesize = 100
            End If
        Catch ex As Exception
            pagesize = 100
        End Try
        Session("PageSize") = pagesize

        'company
        Try
            ' If the conversion fails, companyId stays 0, the same value as the "- Select -" row.
            companyId = CType(drpCompny.SelectedValue, Integer)
        Catch ex As Exception
        End Try

        'department
        Try
            ' An empty department list gives a SelectedValue that doesn't convert, so departmentId
            ' stays 0.
            departmentId = CType(drpDepartment.SelectedValue, Integer)
        Catch ex As Exception
        End Try

        ' totalRecordsCount is read after this call to work out the page count.
        objClass.GetEmployeePunchLogs(objDs, frmDate, toDate, companyId, departmentId, areaId, EmployeeId, EmployeeName, drpLogType.SelectedValue, pagesize, pageNumber, totalRecordsCount, Session("SystemUserId"), " DeviceLogId as Id, LogDate, FunctionCode,EmployeeId, EmployeeName, Devicename, IsManual, DownloadDate,AuthenticationMode")

        grid1.DataSource = objDs
        grid1.DataBind()

        Session("TotalRecords") = totalRecordsCount
        ' Rounds the page count up. For example, 250 records at 100 per page gives Floor(2.5) = 2,
        ' and since 250 > 200 the count becomes 3. Zero records gives 0 pages.
        Dim totalpages As Integer = Math.Floor(totalRecordsCount / pagesize)
        If totalRecordsCount > totalpages * pagesize Then
            totalpages = totalpages + 1
        End If
        Session("TotalPages") = totalpages

    End Sub

    Public Sub LoadDropDownList()
        ' fill the companies
        Dim objClass As New FenreNorLibrary.Masters
        Dim objDs As DataSet
        objDs = New DataSet 'for Company

        objClass.GetCompanies(objDs, Session("SystemUserId"))

        Dim dr As DataRow
        dr = objDs.Tables(0).NewRow()
        dr.Item("CompanyId") = 0
        dr.Item("CompanyName") = "- Select -"

        objDs.Tables(0).Rows.InsertAt(dr, 0)

        drpCompny.DataSource = objDs
        drpCompny.DataTextField = "CompanyName"
        drpCompny.DataValueField = "CompanyId"
        drpCompny.DataBind()
        drpCompny.SelectedValue = 0

    End Sub

    Protected Sub drpCompny_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCompny.SelectedIndexChanged
        Dim objClass As FenreNorLibrary.Masters
        Dim objDs As DataSet

        ' The placeholder is chosen, so the department list is emptied rather than queried.
        If drpCompny.SelectedValue = 0 Then
            drpDepartment.DataSource = Nothing
            drpDepartment.Items.Clear()
        Else
            objClass = New FenreNorLibrary.Masters()
            objDs = New DataSet()
            objClass.GetDepartments(drpCompny.SelectedValue, "", objDs)
            Dim dr As DataRow
            dr = objDs.Tables(0).NewRow()
            dr.Item("DepartmentId") = 0
            dr.Item("DepartmentName") = "- Select -"

            objDs.Tables(0).Rows.InsertAt(dr, 0)

            drpDepartment.DataSource = objDs
            drpDepartment.DataTextField = "DepartmentName"
            drpDepartment.DataValueField = "DepartmentId"
            drpDepartment.DataBind()
        End If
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
        Session("PageNumber") -= 1

        If Session("PageNumber") < 1 Then
            Session("PageNumber") = 1
        End If
        DoPaging()
    End Sub

    Protected Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' There is no upper bound here; DoPaging clamps the page.
        Session("PageNumber") += 1
        DoPaging()
    End Sub

    Protected Sub btnLast_Click(sender As Object, e As EventArgs) Handles btnLast.Click
        ' Uses TotalPages from the most recent CreateGrid call.
        Session("PageNumber") = Session("TotalPages")
        DoPaging()
    End Sub

    Protected Sub btnPageSize_Click(sender As Object, e As EventArgs) Handles btnPageSize.Click
        Session("PageNumber") = 1
        btnFirst_Click(sender, e)
    End Sub

    Public Sub DoPaging()
        Dim pageNumber As Integer
        Dim totalPages As Integer

        'showing data
        pageNumber = Session("PageNumber")

        ' This total comes from the previous query. Clamping to it first and then to 1 means a
        ' zero-page result still yields page 1.
        totalPages = Session("TotalPages")

        If (pageNumber >= totalPages) Then
            pageNumber = totalPages
        End If

        If (pageNumber <= 0) Then
            pageNumber = 1
        End If

        Session("PageNumber") = pageNumber

        CreateGrid()

        totalPages = Session("TotalPages")
        Dim totalRecords As Integer = Session("TotalRecords")
        Dim pagesize As Integer = Session("PageSize")
        Dim DisplayFrom As Integer

        ' The first record number on the page. For example, page 3 at 100 per page gives 201.
        DisplayFrom = (pagesize * (pageNumber - 1)) + 1
        ' The new query can have fewer pages than the stale total. For example, with 150 records,
        ' page 3 gives 201 > 150, so the page moves to 2, the grid is queried again, and
        ' DisplayFrom becomes 101.
        If DisplayFrom > totalRecords AndAlso totalPages > 0 Then
            pageNumber = totalPages
            Session("PageNumber") = pageNumber
            CreateGrid()
            DisplayFrom = (pagesize * (pageNumber - 1)) + 1
        ElseIf DisplayFrom > totalRecords Then
            DisplayFrom = 0
        End If
        ' The last record number is DisplayFrom plus the bound rows minus one. For example, 101 +
        ' 50 − 1 = 150.
        lblPage.Text = "Displaying " & DisplayFrom & " to " & Math.Max(DisplayFrom - 1 + Me.grid1.Rows.Count, 0) & " of " & totalRecords & " records"

        btnFirst.Enabled = True
        btnPrev.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True

        If pageNumber = 1 Then
            btnFirst.Enabled = False
            btnPrev.Enabled = False
        End If
        ' With a single page, both checks pass and all four buttons are disabled.
        If pageNumber = totalPages Then
            btnNext.Enabled = False
            btnLast.Enabled = False
        End If
    End Sub
End Class
