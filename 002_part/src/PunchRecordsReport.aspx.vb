Imports System.Data.SqlClient
Imports FenreNorLibrary

Partial Public Class PunchRecordsReport
    Inherits System.Web.UI.Page

End Class
