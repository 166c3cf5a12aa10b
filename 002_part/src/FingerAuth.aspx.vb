Imports System.Web.Services
Imports FenreNorLibrary
Imports FenreNorWebSDK


Partial Class FingerAuth
    Inherits System.Web.UI.Page



End Class
