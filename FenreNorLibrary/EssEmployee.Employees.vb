' AddEdit_EmployeePayslipUpload makes an EssEmployee it never uses; the class's members are in other files of this partial class.
Partial Public Class EssEmployee
End Class
