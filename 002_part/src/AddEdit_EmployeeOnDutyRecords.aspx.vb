Imports Obout.Grid
Imports System.Web.UI

Partial Class AddEdit_EmployeeOnDutyRecords
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every load, but the dropdowns and the grid are filled only on the first request; on
    ''' postbacks they keep their state and btnGo_Click rebuilds the grid.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Page.IsPostBack = False Then
            loadDropDownList()
            CreateGrid()
        End If

    End Sub

    Public Sub CreateGrid()
        Dim objEmployeeManagement As FenreNorLibrary.EmployeeManagement = New FenreNorLibrary.EmployeeManagement
        Dim ds As DataSet = New DataSet
        Dim EmployeeId As Integer = CInt(Request.QueryString("EmployeeId"))

        Dim EmpNo As String = ""


        Dim Err As Integer = 0

        objEmployeeManagement.GetEmployeeDetails(EmployeeId, ds, Err)

        ' Takes the EmployeeId column from the first row of the first table returned, so an empty
        ' result raises an exception here.
        EmpNo = CStr(ds.Tables(0).Rows(0).Item("EmployeeId"))

        Dim dtODs As DataSet = New DataSet
        Dim FDate, TDate As DateTime

        ' Month value 0 is the "All" row that loadDropDownList inserts, so the range then covers
        ' the whole selected year.
        If CInt(drpMonth.SelectedValue) = 0 Then
            FDate = New DateTime(CInt(drpYear.SelectedValue), 1, 1, 0, 0, 0, 0)
            TDate = New DateTime(CInt(drpYear.SelectedValue), 12, 31, 23, 59, 59, 999)
        Else
            FDate = New DateTime(CInt(drpYear.SelectedValue), CInt(drpMonth.SelectedValue), 1, 0, 0, 0, 0)
            ' For month 2 of 2024, FDate is 1 Feb 2024 00:00 and TDate is 29 Feb 2024
            ' 23:59:59.999.
            TDate = FDate.AddMonths(1).AddMilliseconds(-1)
        End If

        ' The employee filter is the text 'E' in quotes followed by the number, for example
        ' "'E'15". The last argument is the column list, with the record id aliased as Id.
        objEmployeeManagement.GetEmployeeOnDuty(dtODs, FDate, TDate, 0, 0, "'E'" & CStr(EmpNo), "", "All", "All", 100000, 1, Err, CInt(Session("SystemUserId")), " EmployeeOnDutyRecordId as Id, FromDate, ToDate, EmployeeId, EmployeeName,  InTime, OutTime, Duration, Status, ApprovedBy, ApprovedDate")


        grid1.DataSource = dtODs
        grid1.DataBind()
    End Sub

    Private Sub loadDropDownList()

        Dim objUtilities As Utilities = New Utilities

        Dim dt As New DataTable()
        objUtilities.GetMonthList(dt)
        Dim dr As DataRow = dt.NewRow()

        dr("Month") = 0
        dr("MonthLong") = "All"

        ' Inserted at index 0 so "All" comes first with value 0.
        dt.Rows.InsertAt(dr, 0)

        drpMonth.DataSource = dt
        drpMonth.DataTextField = "MonthLong"
        drpMonth.DataValueField = "Month"
        drpMonth.SelectedValue = CStr(0)
        drpMonth.DataBind()



        Dim dtYear As New DataTable()
        objUtilities.GetYearList(dtYear, Now.Year - 20, 41)
        drpYear.DataSource = dtYear
        drpYear.DataValueField = "Year"
        drpYear.DataTextField = "Year"
        drpYear.SelectedIndex = 20
        drpYear.DataBind()

        ' Query-string year and month, when present, replace the default selections, and
        ' CreateGrid runs after this, so the first grid uses them.
        If Not Request.QueryString("EmpODYear") Is Nothing Then
            drpYear.SelectedValue = CStr(Request.QueryString("EmpODYear"))
        End If

        If Not Request.QueryString("EmpODMonth") Is Nothing Then
            drpMonth.SelectedValue = CStr(Request.QueryString("EmpODMonth"))
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the current dropdown selections.
    ''' </summary>
    Protected Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        CreateGrid()
    End Sub

End Class
