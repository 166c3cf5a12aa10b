Option Strict On
Option Explicit On


Partial Public Class ImportEmployeeExcel

End Class
