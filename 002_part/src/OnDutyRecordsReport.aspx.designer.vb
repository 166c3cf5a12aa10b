Option Strict On
Option Explicit On


Partial Public Class OnDutyRecordsReport
End Class
