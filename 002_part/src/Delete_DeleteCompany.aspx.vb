Imports System.Data.SqlClient

Partial Public Class Delete_DeleteCompany
    Inherits System.Web.UI.Page

End Class
