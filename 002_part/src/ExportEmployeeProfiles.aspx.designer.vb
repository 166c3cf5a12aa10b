Partial Public Class ExportEmployeeProfiles

End Class
