Option Strict On
Option Explicit On


Partial Public Class MonthlyReports
End Class
