' Page class with no members of its own beyond what System.Web.UI.Page provides.
Imports System.Web.UI

Public Class PunchReportbyDateTimeReport
    Inherits System.Web.UI.Page

End Class
