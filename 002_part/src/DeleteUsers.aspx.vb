Imports System.Web.Services
Imports System.IO
Imports FenreNorWebSDK
Imports FenreNorLibrary

Partial Class DeleteUsers
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Only the first request is handled: a non-empty raw body is passed to fetchData and its
    ''' result is written back. That result is empty on success or an error message, and an empty
    ''' body produces no output.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim inStream As Stream = Request.InputStream
            Dim objReader As New StreamReader(inStream)
            Dim recvStr As String = objReader.ReadToEnd()
            If Not String.IsNullOrEmpty(recvStr) Then
                Response.Write(fetchData(recvStr))

            Else
            End If
            ' Closing the StreamReader also closes the request input stream it wraps, so the
            ' stream is not read again after this point.
            objReader.Close()
        End If
    End Sub

    Private Function fetchData(ByVal recvStr As String) As String
        Try
            Dim fenrenorWebServiceObj As New FenreNorWebSDK.FenreNorWebSDK()
            Dim serialNum As String = ""
            Dim strError As String = ""
            Dim dataParser As New FenreNorWebSDKDataParser
            Dim error1 As New FenreNorWebSDKErrorClass

            ' parseWebData fills serialNum and strError through its ByRef arguments, and only a
            ' DeviceCmd_DeleteUsers result leads to any further work.
            error1 = dataParser.parseWebData(recvStr, serialNum, strError)

            If (error1.errType = FenreNorWebSDKErrorClass.ErrorType.DeviceCmd_DeleteUsers) Then
                Dim ds As New DataSet()
                Dim objDevice As New DeviceManagement
                ' Device details are looked up by the parsed serial number and only the first row
                ' is used; if no row is found, nothing is synced and an empty string is returned.
                objDevice.GetDeviceDetails(serialNum, ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    Dim dtDeleteTimestamp As Date = ds.Tables(0).Rows(0).Item("DeleteTimestamp").ToString
                    Dim deviceId As Integer = ds.Tables(0).Rows(0).Item("DeviceId")
                    Dim isAttendance As Integer = ds.Tables(0).Rows(0).Item("IsAttendance")
                    ' The device's communication password is set on the SDK object before
                    ' exportUserIdList, so that export runs with this device's password.
                    fenrenorWebServiceObj.setCommunicationPassword(ds.Tables(0).Rows(0).Item("CommPassword").ToString)
                    Dim strUserIds As New List(Of String)
                    Dim str As String = ""
                    ' exportUserIdList fills the user id list and also returns a string in str,
                    ' which is later parsed as the new delete timestamp.
                    error1 = fenrenorWebServiceObj.exportUserIdList(strError, strUserIds, str)

                    If (error1.errType = FenreNorWebSDKErrorClass.ErrorType.Pass) Then
                        Dim count As Integer = 0
                        objDevice.SynscUsers(deviceId, strUserIds, count, Session("SystemUserId"))

                        Dim dt As DateTime

                        ' The delete timestamp is stored only when str parses as a date; otherwise
                        ' the stored value is left unchanged while the user sync above still takes
                        ' effect.
                        If DateTime.TryParse(str, dt) Then

                            objDevice.SetDeleteTimeStamp(deviceId, dt)
                        End If
                    End If
                End If
            End If

            Return ""

        Catch ex As Exception
            ' The page name is appended to the exception message so a caller can tell which
            ' endpoint failed.
            Return ex.Message & "_____DeleteUsers.aspx"
        End Try
    End Function

End Class
