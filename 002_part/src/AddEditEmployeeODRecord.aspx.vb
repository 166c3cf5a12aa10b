Partial Class AddEdit_employee_AddEditEmployeeODRecord
    Inherits System.Web.UI.Page

End Class
