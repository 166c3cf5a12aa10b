Option Strict On
Option Explicit On


Partial Public Class AddEdit_EmployeeAuditLog

    '''<summary>
    '''EmployeeMenu1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents EmployeeMenu1 As Global.AddEdit_EmployeeMenu

    '''<summary>
    '''grid1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grid1 As Global.Obout.Grid.Grid

End Class
