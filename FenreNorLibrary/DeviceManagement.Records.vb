''' <summary>What the punch record pages read of the devices and their punches.</summary>
Partial Public Class DeviceManagement

    Public Sub GetDeviceList(ByRef ds As DataSet)
        GetDeviceList(ds, 0, "", "", "", "", "", "")
    End Sub

    ''' <summary>The punch: UserId, DeviceId, LogDate, FunctionCode.</summary>
    Public Sub GetDeviceLogDetails(ByRef ds As DataSet, ByVal DeviceLogId As Integer)
        DatabaseOp.Fill(ds, "SELECT * FROM DeviceLogs WHERE DeviceLogId = ?", DeviceLogId)
    End Sub

End Class
