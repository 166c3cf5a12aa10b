Option Strict On
Option Explicit On


Partial Public Class GetTransactions

End Class
