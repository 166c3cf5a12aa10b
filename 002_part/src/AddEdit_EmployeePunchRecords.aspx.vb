Imports FenreNorLibrary
Imports FenreNorWebSDK
Imports FenreNorWebSDK.ErrorHandling

Partial Public Class AddEdit_EmployeePunchRecords
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On the first load the range defaults to the last month up to now. Any date or log-type value
    ''' in the query string then overrides that default before the grid is built.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            calFrom.SelectedDate = DateTime.Now.AddMonths(-1)
            calTo.SelectedDate = DateTime.Now
            If Not Request.QueryString("EmpPunchFromDate") Is Nothing Then
                calFrom.SelectedDate = CDate(Request.QueryString("EmpPunchFromDate"))
            End If
            If Not Request.QueryString("EmpPunchToDate") Is Nothing Then
                calTo.SelectedDate = CDate(Request.QueryString("EmpPunchToDate"))
            End If
            If Not Request.QueryString("EmpPunchLogType") Is Nothing Then
                drpLogType.SelectedValue = Request.QueryString("EmpPunchLogType")
            End If

            CreateGrid()
        End If
    End Sub

    ''' <summary>
    ''' The numeric EmployeeId from the query string is used to look up the employee's code in the
    ''' "EmployeeId" column of the first row. This throws if no row comes back.
    ''' </summary>
    Sub CreateGrid()

        Dim objEmployeeManagement As New FenreNorLibrary.EmployeeManagement
        Dim ds As New DataSet
        Dim dtFromDate As DateTime
        Dim dtToDate As DateTime
        Dim intEmployeeId As Integer = CInt(Request.QueryString("EmployeeId"))
        Dim strEmployeeCode As String = ""

        objEmployeeManagement.GetEmployeeDetails(intEmployeeId, ds, 0)

        strEmployeeCode = ds.Tables(0).Rows(0)("EmployeeId")

        Dim dstPunchLogs As New DataSet

        ' The chosen days are widened to whole days, from midnight on the start day to
        ' 23:59:59.999 on the end day, so a one-day range covers all punches on that day.
        dtFromDate = New DateTime(calFrom.SelectedDate.Year, calFrom.SelectedDate.Month, calFrom.SelectedDate.Day, 0, 0, 0, 0)
        dtToDate = New DateTime(calTo.SelectedDate.Year, calTo.SelectedDate.Month, calTo.SelectedDate.Day, 23, 59, 59, 999)

        ' The employee code is passed with an E prefix inside single quotes, together with the
        ' log-type filter, the limit 100000, the session's SystemUserId, and a column list that
        ' aliases DeviceLogId as Id.
        objEmployeeManagement.GetEmployeePunchLogs(dstPunchLogs, dtFromDate, dtToDate, 0, 0, 0, "'E'" & strEmployeeCode, "", drpLogType.SelectedValue, 100000, 1, 0, CInt(Session("SystemUserId")), " DeviceLogId as Id, LogDate, FunctionCode,EmployeeId, EmployeeName, Devicename, IsManual, DownloadDate,AuthenticationMode")

        grid1.DataSource = dstPunchLogs
        grid1.DataBind()

    End Sub

    ''' <summary>
    ''' Clicking Go reruns the query with the current calendar and log-type selections.
    ''' </summary>
    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
        CreateGrid()
    End Sub

End Class
