Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.SqlServer.Server
Imports Microsoft.Reporting.WebForms
Imports Microsoft.VisualBasic

Partial Public Class OnDutyRecordsReport
    Inherits System.Web.UI.Page
End Class
