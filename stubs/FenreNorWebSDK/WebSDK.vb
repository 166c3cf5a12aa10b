' Stand-in for the terminals' web SDK: reads and writes their messages in a plain form of its own, one Key=Value a line.
Namespace FenreNorWebSDK

    ' What a terminal sends: SerialNo=, Cmd= (Ping, Operations, DeleteUsers), then the data lines.
    Friend Module Lines
        Function Parse(text As String) As List(Of KeyValuePair(Of String, String))
            Dim list As New List(Of KeyValuePair(Of String, String))
            For Each l In text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim i = l.IndexOf("="c)
                If i > 0 Then list.Add(New KeyValuePair(Of String, String)(l.Substring(0, i).Trim(), l.Substring(i + 1).Trim()))
            Next
            Return list
        End Function

        Function Values(text As String, key As String) As List(Of String)
            Return (From kv In Parse(text) Where kv.Key = key Select kv.Value).ToList()
        End Function

        Function Block(ParamArray pairs() As Object) As String
            Dim sb As New Text.StringBuilder
            For i = 0 To pairs.Length - 1 Step 2
                sb.Append(pairs(i)).Append("="c).Append(pairs(i + 1)).Append(vbLf)
            Next
            Return sb.ToString()
        End Function
    End Module

    Public Class FenreNorWebSDKErrorClass
        Public Enum ErrorType
            NoError
            Pass
            InvalidData
            DeviceCmd_DeleteUsers
        End Enum
        Public errType As ErrorType = ErrorType.NoError

        Public Sub New(Optional t As ErrorType = ErrorType.NoError)
            errType = t
        End Sub
    End Class

    Public Class FenreNorWebSDKPingInfo
        Public Property PingDelay As Integer
        Public Property TransactionTimeStamp As String
        Public Property UserTimeStamp As String
        Public Property DeleteTimeStamp As String
        Public Property ServerDateTime As String
        Public Property UserCount As Integer
        Public Property TransactionCount As Integer
        Public Property PhotoLog As Integer
    End Class

    Public Class FenreNorWebSDKUser
        Public Property UserId As String = ""
        Public Property UserName As String = ""
        Public Property GId As Integer
        Public Property Card As String = ""
        Public Property ExpiryDate As String = ""
        Public Property FpCount As Integer
        Public Property FaceCount As Integer
        Public Property Password As String = ""
        Public Property AccessLevel As String = ""
        Public Property AuthMode As String = ""
        Public Property Fp As String = ""
        Public Property Face As String = ""
    End Class

    Public Class FenreNorWebSDKFingerprint
        Public Property UserId As String
        Public Property GId As Integer
        Public Property Fp As String
    End Class

    Public Class FenreNorWebSDKPhoto
        Public Property UserId As String
        Public Property UserPicture As String
    End Class

    Public Class RealBioWebSDKTransaction
        Public Property UserId As String = ""
        Public Property TDate As String = ""
        Public Property FunCode As String = ""
        Public Property Value As String = ""
    End Class

    Public Class FenreNorWebSDKUtilities
        ' The facility code goes above the 16 bits of the card number.
        Public Shared Function MergeCardNoAndFacilityCode(cardNo As Int32, facilityCode As Int32, ByRef merged As Integer) As Integer
            If cardNo < 0 OrElse cardNo > 65535 OrElse facilityCode < 0 OrElse facilityCode > 255 Then Return 1
            merged = facilityCode << 16 Or cardNo
            Return 0
        End Function
    End Class

    Public Class FenreNorWebSDKDataParser
        Protected Password As String = ""

        Public Sub setCommunicationPassword(pwd As String)
            Password = pwd
        End Sub

        ' Serial from SerialNo=; webData is the rest; Cmd=DeleteUsers reports itself as that command.
        Public Function parseWebData(recv As String, ByRef serialNum As String, ByRef webData As String) As FenreNorWebSDKErrorClass
            Dim sn = Values(recv, "SerialNo")
            If sn.Count = 0 OrElse sn(0) = "" Then Return New FenreNorWebSDKErrorClass(FenreNorWebSDKErrorClass.ErrorType.InvalidData)
            serialNum = sn(0)
            webData = String.Join(vbLf, From kv In Parse(recv) Where kv.Key <> "SerialNo" Select kv.Key & "=" & kv.Value)
            Return New FenreNorWebSDKErrorClass(If(Values(recv, "Cmd").Contains("DeleteUsers"), FenreNorWebSDKErrorClass.ErrorType.DeviceCmd_DeleteUsers, FenreNorWebSDKErrorClass.ErrorType.NoError))
        End Function

        ' OpId=/OpStatus= lines, ";"-joined; a terminal with nothing to report gives id 0.
        Public Function exportOperationStatus(webData As String, ByRef opIds As String, ByRef opStatuses As String) As FenreNorWebSDKErrorClass
            Dim ids = Values(webData, "OpId"), sts = Values(webData, "OpStatus")
            If ids.Count <> sts.Count Then Return New FenreNorWebSDKErrorClass(FenreNorWebSDKErrorClass.ErrorType.InvalidData)
            opIds = If(ids.Count = 0, "0", String.Join(";", ids))
            opStatuses = String.Join(";", sts)
            Return New FenreNorWebSDKErrorClass()
        End Function

        Private Shared Function Reply(ByRef xml As String, cmd As String, serial As String, url As String, opId As Integer, ParamArray data() As Object) As FenreNorWebSDKErrorClass
            xml = Block("Cmd", cmd, "SerialNo", serial, "Url", url, "OpId", opId) & Block(data)
            Return New FenreNorWebSDKErrorClass()
        End Function

        Public Function importPingInfo(serial As String, url As String, p As FenreNorWebSDKPingInfo, ByRef xml As String) As FenreNorWebSDKErrorClass
            Return Reply(xml, "Ping", serial, url, 0, "PingDelay", p.PingDelay, "TransactionTimeStamp", p.TransactionTimeStamp, "UserTimeStamp", p.UserTimeStamp,
                         "DeleteTimeStamp", p.DeleteTimeStamp, "ServerDateTime", p.ServerDateTime, "UserCount", p.UserCount, "TransactionCount", p.TransactionCount, "PhotoLog", p.PhotoLog)
        End Function

        Public Function importUpdateUserData(serial As String, url As String, opId As Integer, u As FenreNorWebSDKUser, ByRef xml As String) As FenreNorWebSDKErrorClass
            Return Reply(xml, "UpdateUser", serial, url, opId, "UserId", u.UserId, "UserName", u.UserName, "GId", u.GId, "Card", u.Card, "ExpiryDate", u.ExpiryDate, "FpCount", u.FpCount,
                         "FaceCount", u.FaceCount, "Password", u.Password, "AccessLevel", u.AccessLevel, "AuthMode", u.AuthMode, "Fp", u.Fp, "Face", u.Face)
        End Function

        Public Function importDeleteUserData(serial As String, url As String, opId As Integer, userId As String, ByRef xml As String) As FenreNorWebSDKErrorClass
            Return Reply(xml, "DeleteUser", serial, url, opId, "UserId", userId)
        End Function

        Public Function importWebServerSettingsData(serial As String, url As String, opId As Integer, webUrl As String, ByRef xml As String) As FenreNorWebSDKErrorClass
            Return Reply(xml, "SetWebServerURL", serial, url, opId, "WebServerURL", webUrl)
        End Function

        Public Function importNetworkSettingsData(serial As String, url As String, opId As Integer, ip As String, ByRef xml As String) As FenreNorWebSDKErrorClass
            Return Reply(xml, "SetIpAddress", serial, url, opId, "IpAddress", ip)
        End Function

        Public Function importInvokeEnrolUserData(serial As String, url As String, opId As Integer, userId As String, enrolType As String, ByRef xml As String) As FenreNorWebSDKErrorClass
            Return Reply(xml, "InvokeEnrolUser", serial, url, opId, "UserId", userId, "EnrolType", enrolType)
        End Function

        ' Frames the reply's blocks.
        Public Sub CreateXml(ByRef xml As String)
            xml = "Begin" & vbLf & xml & "End" & vbLf
        End Sub
    End Class

    Public Class FenreNorWebSDK
        Inherits FenreNorWebSDKDataParser

        ' UserId= lines of a DeleteUsers request: the users the terminal still holds; Timestamp= its delete time.
        Public Function exportUserIdList(webData As String, ByRef ids As List(Of String), ByRef timestamp As String) As FenreNorWebSDKErrorClass
            ids = Values(webData, "UserId")
            timestamp = String.Join("", Values(webData, "Timestamp"))
            Return New FenreNorWebSDKErrorClass(FenreNorWebSDKErrorClass.ErrorType.Pass)
        End Function
    End Class

End Namespace

' The files a terminal writes to a USB stick: Key=Value lines, a record starting each time its first key comes again.
Public Class XmlParser
    Private Key As String = ""

    Public Sub SetEncryptKey(k As String)
        Key = k
    End Sub

    Public Function ParseXml(ByRef names As List(Of String), ByRef values As List(Of String), text As String, mode As Integer) As Integer
        For Each kv In FenreNorWebSDK.Lines.Parse(text)
            names.Add(kv.Key)
            values.Add(kv.Value)
        Next
        Return 0
    End Function
End Class
