Partial Class DailyReports
    Inherits System.Web.UI.Page

End Class
