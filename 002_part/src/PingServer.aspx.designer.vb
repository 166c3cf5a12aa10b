Partial Public Class PingServer
End Class
