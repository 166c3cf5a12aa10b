Partial Public Class NoPermission
    Inherits System.Web.UI.Page

End Class
