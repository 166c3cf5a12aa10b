''' <summary>Terminals: the device pages, the endpoints a terminal calls (sent here as the stand-in terminal sends them), queued operations, USB files, log backup.</summary>
Public Class DevicesTests

    ''' <summary>
    ''' Naming-container prefix of the page's controls, used where a full control name is needed, as
    ''' in __EVENTTARGET values and upload fields.
    ''' </summary>
    Private Const Form As String = "ctl00$ContentPlaceHolder1$"

    ' A terminal's request: a raw Key=Value body.
    Private Shared Function Terminal(ByVal path As String, ByVal ParamArray lines() As String) As String
        ' Posts the lines as a text/plain body, each ended by a line feed: ("SerialNo=S",
        ' "Cmd=Ping") sends "SerialNo=S\nCmd=Ping\n"; the reply body comes back as a string, and
        ' an error status throws a WebException.
        Using c As New WebClient
            c.Headers(HttpRequestHeader.ContentType) = "text/plain"
            Return c.UploadString(Web.Root & path, String.Join(vbLf, lines) & vbLf)
        End Using
    End Function

    ' Adds a device named name with that serial through its page; returns the reply shown.
    Private Shared Function AddDevice(ByVal w As Web, ByVal name As String, ByVal serial As String) As String
        w.Get("/AddEdit/AddEditDevice.aspx")
        ' Returns the page's reply, which carries the success or error message.
        Return w.Post("txtDeviceName", name, "txtSerialNumber", serial, "txtLocation", "Gate", "btnOK", "Add")
    End Function

    ' The device list filtered by name.
    Private Shared Function DeviceRow(ByVal w As Web, ByVal name As String) As String
        w.Get("/DeviceList.aspx")
        w.Post("txtDeviceName", name, "btnGo", "Go")
        ' The row whose first cell is exactly name, up to its first </tr>; Match.Value is "" when
        ' no row matches, which is how a deleted device shows.
        Return Regex.Match(w.Html, "<tr><td>" & name & "</td>.*?</tr>", RegexOptions.Singleline).Value
    End Function

    Private Shared Function DeviceId(ByVal w As Web, ByVal name As String) As String
        ' The digits after DeviceId= in the row's link; "" when the device isn't listed.
        Return Regex.Match(DeviceRow(w, name), "DeviceId=(\d+)").Groups(1).Value
    End Function

    ' A punch file as a terminal writes it to a USB stick, imported against the device.
    Private Shared Sub ImportPunches(ByVal w As Web, ByVal device As String, ByVal ParamArray punches() As String)
        ' Each punch is "user,yyyy-MM-dd HH:mm:ss" and becomes four lines: "E1,2025-03-04
        ' 08:00:00" gives UserId=E1, TDate=2025-03-04 08:00:00, FunCode=0 and an empty Value=.
        Dim file = String.Concat(punches.Select(Function(p) "UserId=" & p.Split(","c)(0) & vbLf & "TDate=" & p.Split(","c)(1) & vbLf & "FunCode=0" & vbLf & "Value=" & vbLf))
        ' Read before the import page opens, because DeviceId itself browses to the device list.
        Dim id = DeviceId(w, device)
        w.Get("/ImportTransactionfromUSB.aspx")
        ' Load reads the file into the page; Import then stores its punches against the chosen
        ' device.
        w.Upload(Form & "fileUpload", "punches.txt", Encoding.ASCII.GetBytes(file), Form & "btnLoad", "Load")
        w.Post("drpDevice", id, "btnDownload", "Import")
    End Sub

    <Fact>
    Public Sub DevicesAreAddedListedWithTheirLastPingEditedAndDeleted()
        Dim w = Web.Admin(), name = Web.Unique("Dev"), serial = Web.Unique("SN")
        Assert.Contains("Device details added successfully.", AddDevice(w, name, serial))
        ' A second device with the same serial is refused.
        Assert.Contains("Error: Duplicate Serial Number.", AddDevice(w, Web.Unique("Dev"), serial))
        Assert.Contains("<td>" & serial & "</td>", DeviceRow(w, name))
        Assert.Contains("Never", DeviceRow(w, name))
        ' Turning on the automatic update makes the page post DoNothing every 10000 ms; after the
        ' ping the test sends that post itself.
        w.Post("__EVENTTARGET", "ob_post", "__EVENTARGUMENT", "UpdateGridAutomatically")
        Assert.Contains("ob_post('DoNothing');},10000", w.Html)
        Terminal("PingServer.aspx", "SerialNo=" & serial, "Cmd=Ping")
        w.Post("__EVENTTARGET", "ob_post", "__EVENTARGUMENT", "DoNothing")
        ' After a ping, the row's last-ping cell holds a date and time instead of Never.
        Assert.Matches("<td>" & name & "</td>.*<td>\d+/\d+/\d{4} \d", w.Html)
        Dim id = DeviceId(w, name)
        w.Get("/AddEdit/AddEditDevice.aspx?DeviceId=" & id)
        Assert.Contains("Device details saved successfully.", w.Post("txtDeviceName", name & "X", "btnOK", "Save"))
        Assert.Contains("<td>" & serial & "</td>", DeviceRow(w, name & "X"))
        ' Command=Delete opens the device for deletion and Delete removes it, so its filtered row
        ' then comes back empty.
        w.Get("/AddEdit/AddEditDevice.aspx?DeviceId=" & id & "&Command=Delete")
        Assert.Contains("Deleted successfully.", w.Post("btnOK", "Delete"))
        Assert.Equal("", DeviceRow(w, name & "X"))
    End Sub

    <Fact>
    Public Sub APingGetsTheServerTimeAndTheTimestampsAndAnUnknownSerialIsRefused()
        Dim w = Web.Admin(), serial = Web.Unique("SN")
        AddDevice(w, Web.Unique("Dev"), serial)
        Dim reply = Terminal("PingServer.aspx", "SerialNo=" & serial, "Cmd=Ping")
        ' The reply echoes Cmd and SerialNo after Begin; ServerDateTime is checked only to the
        ' hour.
        Assert.StartsWith("Begin" & vbLf & "Cmd=Ping" & vbLf & "SerialNo=" & serial, reply)
        Assert.Contains("ServerDateTime=" & Now.ToString("yyyy-MM-dd HH:"), reply)
        ' A device with no transactions yet reports the 1900-01-01 timestamp.
        Assert.Contains("TransactionTimeStamp=1900-01-01 00:00:00.000", reply)
        Assert.Contains("PingDelay=10000", reply)
        ' An unknown serial gets just "Device Not Found".
        Assert.Equal("Device Not Found", Terminal("PingServer.aspx", "SerialNo=" & Web.Unique("SN"), "Cmd=Ping"))
    End Sub

    <Fact>
    Public Sub UploadedPunchesShowInTheTransactionsAndGiveTheDaysFirstAndLastPunch()
        Dim w = Web.Admin(), name = Web.Unique("Dev"), serial = Web.Unique("SN"), user = Web.Unique("U")
        AddDevice(w, name, serial)
        ' Three punches by one user who is no employee, so the name cells stay empty.
        Dim body = String.Concat({"08:01:00", "12:00:00", "17:30:00"}.Select(Function(t) "UserId=" & user & vbLf & "TDate=2025-03-04 " & t & vbLf & "FunCode=0" & vbLf))
        ' Tdate in the query, its space encoded as %20, is the last punch's time; the next ping
        ' returns it as TransactionTimeStamp.
        Terminal("Transactions.aspx?Tdate=2025-03-04%2017:30:00&SNo=" & serial, body)
        Assert.Contains("TransactionTimeStamp=2025-03-04 17:30:00.000", Terminal("PingServer.aspx", "SerialNo=" & serial, "Cmd=Ping"))
        Dim id = DeviceId(w, name)
        w.Get("/DeviceTransactions.aspx")
        w.Post("drpDevice", id, "__EVENTTARGET", Form & "drpDevice")
        w.Post("btnFilter", "Go")
        ' Each punch is its own row of user, empty name and device.
        Assert.Equal(3, Regex.Matches(w.Html, "<td>" & user & "</td><td></td><td>" & name & "</td>").Count)
        w.Get("/PunchRecords.aspx")
        ' Dates show month first: 2025-03-04 appears as 03/04/2025.
        Assert.Contains("<td>" & user & "</td><td></td><td>03/04/2025 17:30:00</td><td>0</td><td>" & name & "</td><td>No</td>", w.Post("txtId", user, "txtFrom", "2025-03-04", "txtTo", "2025-03-05", "btnGo", "Go"))
        ' One line per user and day: device|user|name|date|first|last|; the 12:00 punch is neither
        ' first nor last.
        Assert.Contains(name & "|" & user & "||2025-03-04|08:01:00|17:30:00|", New WebClient().DownloadString(Web.Root & "GetTransactions.aspx?TDate=2025-03-04"))
    End Sub

    <Fact>
    Public Sub TheLiveViewShowsTheDeviceAndCountChosenOnItsParameters()
        Dim w = Web.Admin(), name = Web.Unique("Dev"), serial = Web.Unique("SN"), other = Web.Unique("SN"), user = Web.Unique("U")
        AddDevice(w, name, serial)
        AddDevice(w, Web.Unique("Dev"), other)
        ' The chosen device gets 08:00 and 09:00 and the other 10:00; with a record count of 1
        ' only the chosen device's later punch, 09:00, shows.
        Terminal("Transactions.aspx?Tdate=2025-03-07%2009:00:00&SNo=" & serial, "UserId=" & user, "TDate=2025-03-07 08:00:00", "FunCode=0", "UserId=" & user, "TDate=2025-03-07 09:00:00", "FunCode=0")
        Terminal("Transactions.aspx?Tdate=2025-03-07%2010:00:00&SNo=" & other, "UserId=" & user, "TDate=2025-03-07 10:00:00", "FunCode=0")
        Dim id = DeviceId(w, name)
        w.Get("/LiveTransactionsParameters.aspx")
        w.Post("drpDevice", id, "txtRecordCount", "1", "drpLocation", "Gate", "btnGo", "Go")
        Assert.Equal({"03/07/2025 09:00:00"}, Regex.Matches(w.Html, "<td>" & user & "</td><td></td><td>" & name & "</td><td>([^<]*)</td>").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
        Assert.DoesNotContain("03/07/2025 10:00:00", w.Html)
    End Sub

    <Fact>
    Public Sub UploadedUsersShowInTheDeviceUsersUntilTheTerminalDeletesThem()
        Dim w = Web.Admin(), name = Web.Unique("Dev"), serial = Web.Unique("SN")
        AddDevice(w, name, serial)
        ' A1 has card 55 and 2 fingerprints; B2 has no card, so its counts show as 0 and its
        ' AuthMode as Card.
        Terminal("UpdateUsers.aspx?Udate=2025-03-04%2010:00:00&SNo=" & serial, "UserId=A1", "UserName=Ann", "Card=55", "FpCount=2", "UserId=B2", "UserName=Ben", "AuthMode=Card")
        w.Get("/DeviceUserList.aspx?DeviceId=" & DeviceId(w, name))
        Assert.Contains("<td>A1</td><td>Ann</td><td>55</td><td>2</td>", w.Html)
        Assert.Contains("<td>B2</td><td>Ben</td><td></td><td>0</td><td>0</td><td>Card</td>", w.Html)
        ' DeleteUsers names B2 and gets an empty reply; afterwards A1 is gone from the list, B2
        ' remains, and the next ping gives the Timestamp as DeleteTimeStamp, month first.
        Assert.Equal("", Terminal("DeleteUsers.aspx", "SerialNo=" & serial, "Cmd=DeleteUsers", "Timestamp=2025-03-05 11:00:00", "UserId=B2"))
        w.Get(w.Url)
        Assert.DoesNotContain("A1", w.Html)
        Assert.Contains("<td>B2</td>", w.Html)
        Assert.Contains("DeleteTimeStamp=03/05/2025 11:00:00", Terminal("PingServer.aspx", "SerialNo=" & serial, "Cmd=Ping"))
    End Sub

    <Fact>
    Public Sub QueuedOperationsAreFetchedAcknowledgedAndShownWithTheirStatus()
        Dim w = Web.Admin(), name = Web.Unique("Dev"), serial = Web.Unique("SN"), code = Web.Unique("E")
        AddDevice(w, name, serial)
        ' Punches for code1 and code2 come first; the UpdateUser step then finds both by searching
        ' code and selects rows 0 and 1.
        ImportPunches(w, name, code & "1,2025-03-04 08:00:00", code & "2,2025-03-04 08:00:00")
        For Each op In {"UpdateUser", "SetWebServerURL"}
            w.Get("/AddEdit/AddDeviceOperations.aspx")
            w.Post("txtDeviceName", name, "btnGo", "Go")
            w.Post("drpOperationType", op, "Dg_Devices", "0", "btnOK", "Next")
            ' By default Save also posts the URL field; for UpdateUser it becomes a plain Save
            ' after the two employees are chosen.
            Dim save = {"txtWebURL", "http://10.1.1.1/", "btnOK", "Save"}
            If op = "UpdateUser" Then
                w.Post("txtId", code, "btnGo", "Go")
                w.Post("Dg_Employees", "0,1", "btnOK", "Next")
                save = {"btnOK", "Save"}
            End If
            Assert.Contains("Operation Details added successfully.", w.Post(save))
        Next
        ' A report for OpId 0 with status Pending gets an empty reply, and all three operations
        ' are still fetched next.
        Assert.Equal("", Terminal("Operations.aspx", "SerialNo=" & serial, "Cmd=Operations", "OpId=0", "OpStatus=Pending"))
        Dim reply = Terminal("Operations.aspx", "SerialNo=" & serial, "Cmd=Operations")
        Dim ids = Regex.Matches(reply, "OpId=(\d+)").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
        ' One UpdateUser per chosen employee, ids(0) being code1's, plus the SetWebServerURL.
        Assert.Equal(3, ids.Length)
        ' Each operation is sent as Key=Value lines: Cmd, SerialNo, Url, OpId, then its own
        ' fields.
        Assert.Contains("Cmd=UpdateUser" & vbLf & "SerialNo=" & serial & vbLf & "Url=Operations.aspx" & vbLf & "OpId=" & ids(0) & vbLf & "UserId=" & code & "1" & vbLf, reply)
        Assert.Contains("AccessLevel=U" & vbLf, reply)
        Assert.Contains("Cmd=SetWebServerURL", reply)
        Assert.Contains("WebServerURL=http://10.1.1.1/", reply)
        ' Several results go in one request as OpId and OpStatus pairs; the reply is empty.
        Assert.Equal("", Terminal("Operations.aspx", "SerialNo=" & serial, "Cmd=Operations", "OpId=" & ids(0), "OpStatus=Success", "OpId=" & ids(1), "OpStatus=Failed"))
        Dim id = DeviceId(w, name)
        w.Get("/DeviceOperations.aspx")
        w.Post("drpDevice", id, "__EVENTTARGET", Form & "drpDevice")
        w.Post("btnGo", "Go")
        ' Reported operations show their status; the unreported SetWebServerURL shows
        ' "Successfully sent.".
        For Each s In {ids(0) & "</td><td>" & name & "</td><td>UpdateUser</td><td>Success", ids(1) & "</td><td>" & name & "</td><td>UpdateUser</td><td>Failed", "SetWebServerURL</td><td>Successfully sent."}
            Assert.Contains(s, w.Html)
        Next
    End Sub

    <Fact>
    Public Sub OperationsAndUsbPunchesRefuseAMissingChoice()
        Dim w = Web.Admin()
        w.Get("/AddEdit/AddDeviceOperations.aspx")
        ' Next with no operation type, then with a type but no device, each gives its own message;
        ' the page's spelling "atleast" is matched as it stands.
        Assert.Contains("Please select operation type.", w.Post("btnOK", "Next"))
        Assert.Contains("Please select atleast one device", w.Post("drpOperationType", "AddUser", "btnOK", "Next"))
        w.Get("/ImportTransactionfromUSB.aspx")
        ' A loaded file with no device chosen is refused on Import.
        w.Upload(Form & "fileUpload", "punches.txt", Encoding.ASCII.GetBytes("UserId=X" & vbLf & "TDate=2025-01-01 08:00:00" & vbLf), Form & "btnLoad", "Load")
        Assert.Contains("Please select a device.", w.Post("btnDownload", "Import"))
    End Sub

    <Fact>
    Public Sub UsersAndPunchesAreImportedFromUsbFiles()
        Dim w = Web.Admin(), name = Web.Unique("Dev"), code = Web.Unique("E"), co = Web.Unique("Co"), dept = Web.Unique("Dept")
        AddDevice(w, name, Web.Unique("SN"))
        w.Get("/AddEdit/AddEditCompany.aspx")
        w.Post("txtCompanyName", co, "btnOK", "Add")
        w.Get("/AddEdit/AddEditDepartment.aspx")
        ' Returns the value of the option whose text is exactly text in the select whose name ends
        ' in $id, so companies and departments are chosen by name.
        Dim opt = Function(id As String, text As String) Regex.Match(Regex.Match(w.Html, "name=""[^""]*\$" & id & """.*?</select>", RegexOptions.Singleline).Value, "value=""([^""]*)"">" & text & "<").Groups(1).Value
        w.Post("drpCompany", opt("drpCompany", co), "txtDepartmentName", dept, "txtGrade", "1", "btnOK", "Add")
        w.Get("/ImportUsersfromUSB.aspx")
        ' Chooses the company with a postback before the file is loaded; the department is chosen
        ' on Import.
        w.Post("drpCompny", opt("drpCompny", co), "__EVENTTARGET", Form & "drpCompny")
        ' The card packs two numbers: 5 << 16 Or 777 is 328457; the import list shows it as 5,777,
        ' high and low 16 bits, and the employee list shows 777.
        Dim file = "UserId=" & code & vbLf & "UserName=Una" & vbLf & "Card=" & (5 << 16 Or 777) & vbLf & "FpCount=1" & vbLf & "Fp=AQID" & vbLf & "AuthMode=Finger" & vbLf
        w.Upload(Form & "fileUpload", "users.txt", Encoding.ASCII.GetBytes(file), Form & "btnLoad", "Load")
        Assert.Contains("<td>" & code & "</td><td>Una</td><td>5,777</td><td>1</td><td>0</td><td>Finger</td>", w.Html)
        Assert.Contains("Users downloaded successfully.", w.Post("drpDepartment", opt("drpDepartment", dept), "btnDownload", "Import"))
        ImportPunches(w, name, code & ",2025-03-06 07:45:00")
        Assert.Contains("Logs Downloaded successfully.", w.Html)
        w.Get("/AddEdit/SelectEmployees.aspx")
        Assert.Contains("<td>" & code & "</td><td>Una</td><td>" & co & "</td><td>" & dept & "</td><td>777</td>", w.Post("txtId", code, "btnGo", "Go"))
        ' Now that the user is an employee the name Una appears; a single punch leaves the
        ' last-punch field empty.
        Assert.Contains(name & "|" & code & "|Una|2025-03-06|07:45:00||", New WebClient().DownloadString(Web.Root & "GetTransactions.aspx?TDate=2025-03-06"))
    End Sub

    <Fact>
    Public Sub DeviceLogsAreBackedUpAndRestored()
        Dim w = Web.Admin(), name = Web.Unique("Dev"), code = Web.Unique("E")
        AddDevice(w, name, Web.Unique("SN"))
        ' One punch on 2003-02-01; backup and restore both run over that single day.
        ImportPunches(w, name, code & ",2003-02-01 09:00:00")
        Dim day = Function() New WebClient().DownloadString(Web.Root & "GetTransactions.aspx?TDate=2003-02-01")
        For Each backup In {True, False}
            w.Get("/BackupRestoreLogs.aspx")
            ' Backup runs first and, with chkClear on, removes the day's logs so the punch
            ' vanishes; Restore then brings it back.
            w.Post("op", If(backup, "rdbBackup", "rdbRestore"), "txtFromDate", "2003-02-01", "txtToDate", "2003-02-01", "chkClear", "on", "btnStart", "Start")
            ' Matches the page's spelling "sucess"; the count must start with a digit from 1 to 9,
            ' so at least one log.
            Assert.Matches(If(backup, "Back up", "Restore") & " Logs sucess \(Logs count: [1-9]", w.Html)
            Assert.Equal(Not backup, day().Contains("|" & code & "|"))
        Next
    End Sub

End Class
