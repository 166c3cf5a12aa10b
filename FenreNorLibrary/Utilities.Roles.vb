' Roles.aspx.vb makes a Utilities it never calls; the class's methods are in other files of this partial class.
Partial Public Class Utilities
End Class
