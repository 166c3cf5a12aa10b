Partial Class LeaveRecordsReport
    Inherits System.Web.UI.Page

End Class
