Imports Microsoft.VisualBasic

Partial Public Class Welcome
    Inherits System.Web.UI.Page

End Class
