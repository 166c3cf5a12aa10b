#Region "Imports"
Imports FenreNorWebSDK
Imports System.Text
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports FenreNorLibrary
Imports System.IO
Imports System.IO.StringReader
#End Region

#Region "Main Class"
Partial Class Operations
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The body is read only when ASP.NET does not see the request as a postback. The device's
    ''' message arrives as the raw request body, not as form fields. An empty body writes nothing to
    ''' the response.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not Page.IsPostBack) Then

            Dim receiveStream As Stream = Request.InputStream
            Dim readStream As New StreamReader(receiveStream)

            Dim receivedStr As String = readStream.ReadToEnd()

            If Not String.IsNullOrEmpty(receivedStr) Then
                Response.Write(fetchData(receivedStr))
            End If

            ' Closing the reader also closes the request input stream it wraps, so the body cannot
            ' be read again later in this request.
            readStream.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs one device exchange. It parses the envelope, finds the device by serial number and
    ''' stores the operation results the device reports. Unless the device reports "Pending", it
    ''' then returns XML for the device's queued operations. An unknown device, a parse error or a
    ''' status-store failure gives an empty reply. An exception gives its message with the page name
    ''' appended.
    ''' </summary>
    Private Function fetchData(ByVal recvStr As String) As String
        Try
            Dim serialNum As String = ""
            Dim webData As String = ""

            Dim xmlData As String = ""
            Dim theParser As New FenreNorWebSDKDataParser()
            Dim errInfo As FenreNorWebSDKErrorClass

            ' parseWebData returns serialNum and webData through ByRef parameters. They are used
            ' only when it reports NoError.
            errInfo = theParser.parseWebData(recvStr, serialNum, webData)

            If (errInfo.errType = FenreNorWebSDKErrorClass.ErrorType.NoError) Then
                Dim devTable As New DataSet()
                Dim devMgr As New DeviceManagement()

                ' The device is looked up by serial number. An unknown serial gives zero rows and
                ' falls through to the empty reply.
                devMgr.GetDeviceDetails(serialNum, devTable)

                If devTable.Tables(0).Rows.Count > 0 Then
                    Dim deviceId As Integer = CInt(devTable.Tables(0).Rows(0)("DeviceId"))

                    'Set the communication password
                    theParser.setCommunicationPassword(devTable.Tables(0).Rows(0)("CommPassword").ToString)

                    Dim devOpId As String = ""
                    Dim devOpStatus As String = ""
                    ' devOpId and devOpStatus are ";"-separated lists matched by position. For
                    ' example, ids "12;15" with statuses "A;B" set operation 12 to "A" and
                    ' operation 15 to "B".
                    errInfo = theParser.exportOperationStatus(webData, devOpId, devOpStatus)

                    If (errInfo.errType = FenreNorWebSDKErrorClass.ErrorType.NoError) Then
                        ' When the reported status is exactly "Pending", no status is stored and
                        ' no queued operations are sent in this exchange.
                        If (devOpStatus = "Pending") Then Return xmlData

                        ' Queued operations are sent only if every reported status was stored. If
                        ' an update throws, the reply is empty, but updates made before the
                        ' failing one stay stored.
                        If (ProcessOpStatus(devOpId, devOpStatus)) Then
                            Return ProcessOpFunctions(deviceId, serialNum, devTable.Tables(0).Rows(0)("CommPassword").ToString)
                        End If
                    End If
                End If
            End If

            Return xmlData
        Catch ex As Exception
            ' The exception message goes back to the device in the response body instead of
            ' reaching ASP.NET.
            Return (ex.Message + "______Operations.aspx")
        End Try

    End Function

    ''' <summary>
    ''' Builds the device user record for the AddUser and UpdateUser operations. valueList holds the
    ''' employee id, group id, authentication mode, access level and expiry date, in that order. It
    ''' returns 0 on success, 1 for a non-numeric group id, or 2 when the lookup reports a non-zero
    ''' code, and sets errorMsg for both failures.
    ''' </summary>
    Private Function fetchUserInfo(ByVal valueList As String(), ByRef info As FenreNorWebSDKUser, ByRef errorMsg As String) As Integer
        Dim retValue As Integer = 0
        Dim retCode As Integer = 0

        Dim gId As Integer
        If (Integer.TryParse(valueList(1), gId) = False) Then
            errorMsg = "Invalid Group Id."
            Return 1
        End If

        Dim empMgr As New FenreNorLibrary.EmployeeManagement()
        Dim ds As New DataSet()
        empMgr.GetEmployeeDetails(valueList(0), ds, retCode)

        If (retCode <> 0) Then
            errorMsg = "Employee Id not found."
            Return (2)
        End If

        ' This raw card number is sent unless the facility-code merge below succeeds.
        Dim cardNo As String = ds.Tables(0).Rows(0)("CardNumber").ToString
        Dim fc As String = ds.Tables(0).Rows(0)("FacilityCode").ToString

        info.UserId = ds.Tables(0).Rows(0)("EmployeeId").ToString
        info.UserName = ds.Tables(0).Rows(0)("EmployeeName").ToString
        info.GId = gId
        info.Card = cardNo
        ' The expiry date is passed through from the operation value without checks.
        info.ExpiryDate = valueList(4)
        info.FpCount = Convert.ToInt32(ds.Tables(0).Rows(0)("NumberOfFingerprint"))
        info.FaceCount = Convert.ToInt32(ds.Tables(0).Rows(0)("FaceCount"))
        info.Password = ds.Tables(0).Rows(0)("Password").ToString
        info.AccessLevel = valueList(3)
        ' An empty access level defaults to "U".
        If (info.AccessLevel = "") Then
            info.AccessLevel = "U"
        End If

        info.AuthMode = valueList(2)
        ' An empty mode in the operation falls back to the mode stored for the employee.
        If (info.AuthMode = "") Then
            info.AuthMode = ds.Tables(0).Rows(0)("AuthenticationMode").ToString
        End If

        ' Binary template columns are sent as Base64 text. A NULL column leaves the field as the
        ' new object had it.
        If IsDBNull(ds.Tables(0).Rows(0)("Fingerprint")) = False AndAlso ds.Tables(0).Rows(0)("Fingerprint") IsNot Nothing Then
            info.Fp = Convert.ToBase64String(DirectCast(ds.Tables(0).Rows(0)("Fingerprint"), Byte()))
        End If
        If IsDBNull(ds.Tables(0).Rows(0)("Face")) = False AndAlso ds.Tables(0).Rows(0)("Face") IsNot Nothing Then
            info.Face = Convert.ToBase64String(DirectCast(ds.Tables(0).Rows(0)("Face"), Byte()))
        End If

        ' The merge is tried only when a facility code is stored and both values parse as Int32.
        ' If a parse fails or the merge returns non-zero, the raw card string is kept.
        If fc.Equals("") = False Then
            Dim iCardNo As Int32 = 0
            Dim iFc As Int32 = 0
            Dim outNumber As Integer = 0

            If Int32.TryParse(cardNo, iCardNo) AndAlso Int32.TryParse(fc, iFc) Then
                If FenreNorWebSDK.FenreNorWebSDKUtilities.MergeCardNoAndFacilityCode(iCardNo, iFc, outNumber) = 0 Then
                    info.Card = outNumber.ToString
                End If
            End If
        End If

        Return retValue
    End Function

    ''' <summary>
    ''' Does the same lookup as fetchUserInfo, with the same return codes, but fills only the user
    ''' id, group id and Base64 fingerprint.
    ''' </summary>
    Private Function fetchUserFpInfo(ByVal valueList As String(), ByRef info As FenreNorWebSDKFingerprint, ByRef errorMsg As String) As Integer
        Dim retValue As Integer = 0
        Dim retCode As Integer = 0

        Dim gId As Integer
        If (Integer.TryParse(valueList(1), gId) = False) Then
            errorMsg = "Invalid Group Id."
            Return 1
        End If

        Dim empMgr As New FenreNorLibrary.EmployeeManagement()
        Dim ds As New DataSet()
        empMgr.GetEmployeeDetails(valueList(0), ds, retCode)

        If (retCode <> 0) Then
            errorMsg = "Employee Id not found."
            Return (2)
        End If

        info.UserId = ds.Tables(0).Rows(0)("EmployeeId").ToString
        info.GId = gId

        If IsDBNull(ds.Tables(0).Rows(0)("Fingerprint")) = False AndAlso ds.Tables(0).Rows(0)("Fingerprint") IsNot Nothing Then
            info.Fp = Convert.ToBase64String(DirectCast(ds.Tables(0).Rows(0)("Fingerprint"), Byte()))
        End If

        Return retValue
    End Function

    ''' <summary>
    ''' Reads no group id, so it returns only 0 or 2. A non-NULL employee image is sent as Base64.
    ''' </summary>
    Private Function fetchUserPicInfo(ByVal valueList As String(), ByRef info As FenreNorWebSDKPhoto, ByRef errorMsg As String) As Integer
        Dim retValue As Integer = 0
        Dim retCode As Integer = 0

        Dim empMgr As New FenreNorLibrary.EmployeeManagement()
        Dim ds As New DataSet()
        empMgr.GetEmployeeDetails(valueList(0), ds, retCode)

        If (retCode <> 0) Then
            errorMsg = "Employee Id not found."
            Return (2)
        End If

        info.UserId = ds.Tables(0).Rows(0)("EmployeeId").ToString

        If IsDBNull(ds.Tables(0).Rows(0)("EmployeeImage")) = False AndAlso ds.Tables(0).Rows(0)("EmployeeImage") IsNot Nothing Then
            info.UserPicture = Convert.ToBase64String(DirectCast(ds.Tables(0).Rows(0)("EmployeeImage"), Byte()))
        End If

        Return retValue
    End Function

    ''' <summary>
    ''' Checks that the id is an integer and resolves it through GetEmployee. It returns the stored
    ''' EmployeeId by reference, 1 for a non-integer id, or 2 when the lookup reports a non-zero
    ''' code.
    ''' </summary>
    Private Function fetchUserId(ByVal valueList As String(), ByRef userId As String, ByRef errorMsg As String) As Integer
        Dim retValue As Integer = 0
        Dim retCode As Integer = 0

        Dim empId As Integer
        If (Integer.TryParse(valueList(0), empId) = False) Then
            errorMsg = "Invalid Id."
            Return 1
        End If

        Dim empMgr As New FenreNorLibrary.EmployeeManagement()
        Dim ds As New DataSet()
        empMgr.GetEmployee(empId, ds, retCode)

        If (retCode <> 0) Then
            errorMsg = "Employee Id not found."
            Return (2)
        End If

        userId = ds.Tables(0).Rows(0)("EmployeeId").ToString

        Return retValue
    End Function

    ''' <summary>
    ''' Stores each reported status against the operation id at the same position. It returns False
    ''' if anything throws, such as a non-numeric id in CInt or a status list shorter than the id
    ''' list.
    ''' </summary>
    Private Function ProcessOpStatus(ByVal opId As String, ByVal opStatus As String) As Boolean
        Dim rbPass As Boolean = True

        Try
            Dim str As String = opId
            Dim arrListOpId() As String = str.Split(";"c)

            str = opStatus
            Dim arrListOpStatus() As String = str.Split(";"c)

            Dim dsDevPendingOpList As New DataSet()
            Dim devMgr As New FenreNorLibrary.DeviceManagement()

            For ndx As Integer = 0 To arrListOpId.Length - 1
                devMgr.UpdateDeviceOperationStatus(CInt(arrListOpId(ndx)), arrListOpStatus(ndx))
            Next
        Catch ex As Exception
            rbPass = False
        End Try

        Return rbPass
    End Function

    ''' <summary>
    ''' Builds the reply for all of the device's queued operations. Each row's OpName chooses the
    ''' import that turns its decoded OpValue parts into an XML fragment. Fragments are joined in
    ''' row order, and unrecognised names add nothing.
    ''' </summary>
    Private Function ProcessOpFunctions(ByVal deviceId As Integer, ByVal serialNum As String, ByVal ComPassword As String) As String
        Dim outUrl As String = "Operations.aspx"

        Dim devMgr As New FenreNorLibrary.DeviceManagement()
        Dim ds As New DataSet()
        Dim xmlOutput As String = ""

        Dim rbWebSDK As New FenreNorWebSDK.FenreNorWebSDKDataParser()

        ' This parser is a separate instance from the one in fetchData, so the communication
        ' password has to be set on it again.
        rbWebSDK.setCommunicationPassword(ComPassword)

        devMgr.GetPendingDeviceOperation(deviceId, ds)

        If ds.Tables(0).Rows.Count > 0 Then
            Dim ndx As Integer = 0
            Dim strOpn As String = ""
            Dim strOpv As String = ""
            Dim deviceOpId As Integer = 0
            Dim msg As String = ""
            Dim xmlOutputAll As String = ""
            While ndx < ds.Tables(0).Rows.Count
                deviceOpId = Convert.ToInt32(ds.Tables(0).Rows(ndx)("OpId").ToString)
                strOpn = ds.Tables(0).Rows(ndx)("OpName").ToString
                strOpv = ds.Tables(0).Rows(ndx)("OpValue").ToString

                ' Each ";"-separated part is Base64 of ASCII text. An empty OpValue splits into
                ' one empty part, which decodes to an empty string.
                Dim tmpStr As String = strOpv
                Dim arrListOpv() As String = tmpStr.Split(";"c)
                For Vndx As Integer = 0 To arrListOpv.Length - 1
                    arrListOpv(Vndx) = System.Text.Encoding.ASCII.GetString(Convert.FromBase64String(arrListOpv(Vndx)))
                Next

                If (strOpn = "AddUser") Or (strOpn = "AddUser+Fp") Or
                    (strOpn = "UpdateUser") Or (strOpn = "UpdateUser+Fp") Then

                    Dim uInfo As New FenreNorWebSDKUser()

                    msg = ""
                    ' XML is appended only when the user data was built. msg then stays empty on
                    ' success or holds the error text on failure.
                    If (fetchUserInfo(arrListOpv, uInfo, msg) = 0) Then
                        rbWebSDK.importUpdateUserData(serialNum, outUrl, deviceOpId, uInfo, xmlOutput)
                        xmlOutputAll = xmlOutputAll + xmlOutput
                    End If

                    ' The status is written whether or not fetchUserInfo succeeded, so a failed
                    ' lookup is recorded against the operation.
                    devMgr.UpdateDeviceOperationStatus(deviceOpId, msg)

                ElseIf (strOpn = "DeleteUser") Then
                    ' The first decoded part is the user to delete. This branch does not update
                    ' the operation status.
                    rbWebSDK.importDeleteUserData(serialNum, outUrl, deviceOpId, arrListOpv(0), xmlOutput)
                    xmlOutputAll = xmlOutputAll + xmlOutput

                ElseIf (strOpn = "SetWebServerURL") Then
                    ' Only this branch stores "Successfully sent.", and only when the import
                    ' reports NoError. On failure it adds no XML and leaves the status unchanged.
                    Dim tmpResult As FenreNorWebSDKErrorClass = rbWebSDK.importWebServerSettingsData(serialNum, outUrl, deviceOpId, arrListOpv(0), xmlOutput)
                    If (tmpResult.errType = FenreNorWebSDKErrorClass.ErrorType.NoError) Then
                        devMgr.UpdateDeviceOperationStatus(deviceOpId, "Successfully sent.")
                        xmlOutputAll = xmlOutputAll + xmlOutput
                    End If

                ElseIf (strOpn = "SetIpAddress") Then
                    ' The XML is appended only on NoError, and the operation status is not updated
                    ' here.
                    Dim tmpResult As FenreNorWebSDKErrorClass = rbWebSDK.importNetworkSettingsData(serialNum, outUrl, deviceOpId, arrListOpv(0), xmlOutput)
                    If (tmpResult.errType = FenreNorWebSDKErrorClass.ErrorType.NoError) Then
                        xmlOutputAll = xmlOutputAll + xmlOutput
                    End If

                ElseIf (strOpn = "InvokeEnrolUser") Then
                    ' Uses the first two decoded parts, so OpValue must hold at least two entries.
                    rbWebSDK.importInvokeEnrolUserData(serialNum, outUrl, deviceOpId, arrListOpv(0), arrListOpv(1), xmlOutput)
                    xmlOutputAll = xmlOutputAll + xmlOutput

                End If
                ndx = ndx + 1
            End While

            rbWebSDK.CreateXml(xmlOutputAll)

            Return xmlOutputAll
        End If

        ' With no queued rows, xmlOutput is still empty, so the reply is empty.
        Return xmlOutput
    End Function

End Class
#End Region
