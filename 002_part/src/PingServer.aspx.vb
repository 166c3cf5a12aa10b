#Region "Imports"
Imports FenreNorWebSDK
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FenreNorLibrary
Imports System.IO
Imports System.IO.StringReader
#End Region

#Region "Main Class"
Partial Class PingServer
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not Page.IsPostBack) Then

            Dim receiveStream As Stream = Request.InputStream
            Dim readStream As New StreamReader(receiveStream)

            Dim receivedStr As String = readStream.ReadToEnd()

            If Not String.IsNullOrEmpty(receivedStr) Then
                Response.Write(fetchData(receivedStr))
            End If

            readStream.Close()
        End If

    End Sub

    ''' <summary>
    ''' Answers a device ping. It records the ping time and returns XML with the ping interval,
    ''' stored timestamps and the server clock. An unknown serial returns "Device Not Found", and a
    ''' failed parse returns an empty string.
    ''' </summary>
    Private Function fetchData(ByVal recvStr As String) As String
        Try
            Dim serialNum As String = ""
            Dim webData As String = ""
            Dim xmlData As String = ""
            Dim theParser As New FenreNorWebSDKDataParser()
            Dim errInfo As FenreNorWebSDKErrorClass

            errInfo = theParser.parseWebData(recvStr, serialNum, webData)

            If (errInfo.errType = FenreNorWebSDKErrorClass.ErrorType.NoError) Then
                Dim devTable As New DataSet()
                Dim devMgr As New DeviceManagement()

                devMgr.GetDeviceDetails(serialNum, devTable)

                If devTable.Tables(0).Rows.Count > 0 Then

                    ' The ping time is stored before the remaining conversions, so it is kept even
                    ' if one of them throws.
                    devMgr.SetLastPingTime(Convert.ToInt32(devTable.Tables(0).Rows(0)("DeviceId").ToString))

                    theParser.setCommunicationPassword(devTable.Tables(0).Rows(0)("CommPassword").ToString)

                    Dim pingInfo As New FenreNorWebSDKPingInfo()
                    ' The interval is stored in seconds and sent in milliseconds, so a stored 30
                    ' becomes 30000.
                    pingInfo.PingDelay = CInt(devTable.Tables(0).Rows(0)("PingDelay")) * 1000
                    ' The transaction timestamp is reformatted to millisecond precision. The user
                    ' and delete timestamps are sent as stored.
                    pingInfo.TransactionTimeStamp = CDate(devTable.Tables(0).Rows(0)("TransactionTimestamp").ToString).ToString("yyyy-MM-dd HH:mm:ss.fff")
                    pingInfo.UserTimeStamp = devTable.Tables(0).Rows(0)("UserTimestamp").ToString
                    pingInfo.DeleteTimeStamp = devTable.Tables(0).Rows(0)("DeleteTimestamp").ToString

                    Dim TimeZoneDiffMins As Integer = 0 ' Add or substract minutes from DateTime to match Terminal Time
                    Try
                        ' A missing or non-numeric offset falls back to 0. For example, 330 sends
                        ' a server time five and a half hours ahead of the local clock.
                        TimeZoneDiffMins = Integer.Parse(devTable.Tables(0).Rows(0)("TimeZoneDiffMins").ToString)
                    Catch ex As Exception
                        TimeZoneDiffMins = 0
                    End Try
                    pingInfo.ServerDateTime = DateTime.Now.AddMinutes(TimeZoneDiffMins).ToString("yyyy-MM-dd HH:mm:ss")
                    ' These counts are fixed values and are not read from the device row.
                    pingInfo.UserCount = 50
                    pingInfo.TransactionCount = 1000
                    pingInfo.PhotoLog = 0

                    ' Whatever importPingInfo leaves in xmlData is returned, and its error result
                    ' is not consulted.
                    errInfo = theParser.importPingInfo(serialNum, "PingServer.aspx", pingInfo, xmlData)

                    theParser.CreateXml(xmlData)

                Else
                    Return "Device Not Found"
                End If
            End If

            Return xmlData
        Catch ex As Exception
            Return (ex.Message + "____PingServer.aspx")
        End Try

    End Function

End Class
#End Region
