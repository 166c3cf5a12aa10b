Option Strict On
Option Explicit On


Partial Public Class FingerAuth

End Class
