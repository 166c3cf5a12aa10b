Option Strict On
Option Explicit On

Partial Public Class PunchReportbyDateTimeReport
End Class
