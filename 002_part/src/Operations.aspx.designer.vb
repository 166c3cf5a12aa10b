Partial Public Class Operations
End Class
