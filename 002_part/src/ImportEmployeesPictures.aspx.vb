Partial Class ImportEmployeesPictures
    Inherits System.Web.UI.Page
End Class
