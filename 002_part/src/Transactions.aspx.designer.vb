Option Strict On
Option Explicit On


Partial Public Class Transactions

End Class
