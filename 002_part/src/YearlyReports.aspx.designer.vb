Partial Public Class YearlyReports

End Class
