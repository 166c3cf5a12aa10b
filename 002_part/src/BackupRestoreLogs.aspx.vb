' Copies device log rows in the chosen date range either from the live logs into the backup logs
' or back again, depending on which radio button is checked. The start button's handler reads the
' rows into a DataSet, rebuilds each one as a DeviceLog and hands it to the matching
' DeviceManagement call. Page_Load only sets defaults on the first request.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports FenreNorLibrary

Partial Public Class BackupRestoreLogs
    Inherits System.Web.UI.Page

    Protected Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click

        ' The label is set to the chosen action first and then overwritten with the result text
        ' once the loop finishes.
        If rdbBackup.Checked Then
            lblMsg.Text = "Back up Logs"
        Else
            lblMsg.Text = "Restore up Logs"
        End If

        Dim DeviceManagement As New FenreNorLibrary.DeviceManagement

        If rdbBackup.Checked Then
            Dim DeviceLogsDataSet As New DataSet
            ' The DataSet is passed in to be filled, and only its first table is read. The text
            ' box values are passed through as typed strings.
            DeviceManagement.GetDeviceLogs(txtFromDate.Text, txtToDate.Text, DeviceLogsDataSet)

            Dim i As Integer
            ' The count is taken before the copy loop, so the message reports how many rows were
            ' read. With zero rows the loop never runs and the count shown is 0.
            Dim DeviceLogsCount As Integer = DeviceLogsDataSet.Tables(0).Rows.Count

            For i = 0 To DeviceLogsDataSet.Tables(0).Rows.Count - 1


                ' Each field is copied with ToString, so a DBNull value becomes an empty string.
                Dim dlog As New FenreNorLibrary.DeviceLog
                dlog.UserId = DeviceLogsDataSet.Tables(0).Rows(i)("UserId").ToString()
                dlog.LogDate = DeviceLogsDataSet.Tables(0).Rows(i)("LogDate").ToString()
                dlog.DownloadDate = DeviceLogsDataSet.Tables(0).Rows(i)("DownloadDate").ToString()
                dlog.FunctionCode = DeviceLogsDataSet.Tables(0).Rows(i)("FunctionCode").ToString()
                dlog.DeviceId = DeviceLogsDataSet.Tables(0).Rows(i)("DeviceId").ToString()
                dlog.IsManual = DeviceLogsDataSet.Tables(0).Rows(i)("IsManual").ToString()
                dlog.IsAttendance = DeviceLogsDataSet.Tables(0).Rows(i)("IsAttendance").ToString()
                ' The source column is named AuthenticationMode, but the property it fills is
                ' AuthMode.
                dlog.AuthMode = DeviceLogsDataSet.Tables(0).Rows(i)("AuthenticationMode").ToString()
                dlog.Direction = DeviceLogsDataSet.Tables(0).Rows(i)("Direction").ToString()

                ' The clear checkbox value is passed along with every row.
                DeviceManagement.AddDeviceLogsToBackupLogs(dlog, chkClear.Checked)

            Next

            lblMsg.Text = "Back up Logs sucess (Logs count: " & DeviceLogsCount & ")"
        Else
            Dim DeviceLogsDataSet As New DataSet
            ' A restore reads the backup rows and uses the same column-to-property mapping as a
            ' backup.
            DeviceManagement.GetBackupLogs(txtFromDate.Text, txtToDate.Text, DeviceLogsDataSet)
            Dim i As Integer
            Dim DeviceLogsCount As Integer = DeviceLogsDataSet.Tables(0).Rows.Count

            For i = 0 To DeviceLogsDataSet.Tables(0).Rows.Count - 1

                Dim dlog As New FenreNorLibrary.DeviceLog
                dlog.UserId = DeviceLogsDataSet.Tables(0).Rows(i)("UserId").ToString()
                dlog.LogDate = DeviceLogsDataSet.Tables(0).Rows(i)("LogDate").ToString()
                dlog.DownloadDate = DeviceLogsDataSet.Tables(0).Rows(i)("DownloadDate").ToString()
                dlog.FunctionCode = DeviceLogsDataSet.Tables(0).Rows(i)("FunctionCode").ToString()
                dlog.DeviceId = DeviceLogsDataSet.Tables(0).Rows(i)("DeviceId").ToString()
                dlog.IsManual = DeviceLogsDataSet.Tables(0).Rows(i)("IsManual").ToString()
                dlog.IsAttendance = DeviceLogsDataSet.Tables(0).Rows(i)("IsAttendance").ToString()
                dlog.AuthMode = DeviceLogsDataSet.Tables(0).Rows(i)("AuthenticationMode").ToString()
                dlog.Direction = DeviceLogsDataSet.Tables(0).Rows(i)("Direction").ToString()

                ' Each row is written back one at a time, and the clear checkbox value goes with
                ' every call.
                DeviceManagement.AddBackupLogsToDeviceLogs(dlog, chkClear.Checked)

            Next

            lblMsg.Text = "Restore Logs sucess (Logs count: " & DeviceLogsCount & ")"
        End If

    End Sub

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not IsPostBack Then

            ' The readonly attribute stops the date text from being typed by hand in the browser.
            txtFromDate.Attributes.Add("readonly", "readonly")
            txtToDate.Attributes.Add("readonly", "readonly")

            ' The format string fixes the day at 01 and the time at midnight. On the 17th of a
            ' month, for example, the start becomes the 1st of that same month at 00:00:00.
            calFromDate.SelectedDate = Now.ToString("yyyy-MM-01 00:00:00")
            calToDate.SelectedDate = Now.ToString("yyyy-MM-dd HH:mm:ss")


        End If
    End Sub
End Class
