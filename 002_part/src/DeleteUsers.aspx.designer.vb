Option Strict On
Option Explicit On


Partial Public Class DeleteUsers

End Class
