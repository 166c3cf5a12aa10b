Partial Public Class LeaveRecordsReport

End Class
