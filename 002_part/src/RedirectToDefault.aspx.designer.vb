#Region "Imports"
Imports FenreNorWebSDK
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.IO.StringReader
Imports FenreNorLibrary
#End Region

#Region "Main Class"
Partial Public Class RedirectToDefault

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
#End Region
