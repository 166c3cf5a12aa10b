Option Strict On
Option Explicit On


Partial Public Class UpdateUsers

End Class
