Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebParts
Imports System.Web.UI.HtmlControls
Imports FenreNorWebSDK

Partial Public Class YearlyReports
    Inherits System.Web.UI.Page

End Class
