Partial Public Class DailyReports

End Class
