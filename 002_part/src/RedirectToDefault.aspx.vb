#Region "Imports"
Imports FenreNorWebSDK
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO.StringReader
Imports FenreNorLibrary
#End Region

#Region "Main Class"
Partial Class RedirectToDefault
    Inherits System.Web.UI.Page

End Class
#End Region
