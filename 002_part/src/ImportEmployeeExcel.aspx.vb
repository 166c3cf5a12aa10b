Partial Public Class ImportEmployeeExcel
    Inherits System.Web.UI.Page

End Class
