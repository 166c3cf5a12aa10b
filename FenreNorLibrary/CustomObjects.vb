''' <summary>The licence settings the login page checks.</summary>
Public Class CustomObjects
    Public Property IsValidLicense As Boolean
    Public Property ExpiryDate As Date
End Class
