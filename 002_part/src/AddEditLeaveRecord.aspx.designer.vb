Partial Public Class AddEdit_AddEditLeaveRecord
End Class
