''' <summary>One punch as BackupRestoreLogs copies it between DeviceLogs and BackupLogs, every field as text.</summary>
Public Class DeviceLog
    Public Property UserId As String
    Public Property LogDate As String
    Public Property DownloadDate As String
    Public Property FunctionCode As String
    Public Property DeviceId As String
    Public Property IsManual As String
    Public Property IsAttendance As String
    Public Property AuthMode As String
    Public Property Direction As String
End Class
