Imports Obout.Grid
Imports Obout.Interface
Imports System.Web

Partial Class DeviceTransactions
    Inherits OboutInc.oboutAJAXPage
    ''' <summary>
    ''' Runs on every request. The first GET fills both dropdowns and seeds the session filter keys,
    ''' then builds the grid. Every request then writes page size and record count into the session,
    ''' and AJAX callbacks rebuild the grid from those session values.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If (Not IsPostBack) Then

            Dim objDevices As New RealBioLibrary.DeviceManagement
            Dim ds As New DataSet
            objDevices.GetLocation(ds)
            drpLocation.DataTextField = "LOCATION"
            drpLocation.DataValueField = "LOCATION"
            Dim drv As DataRow
            drv = ds.Tables(0).NewRow
            drv = ds.Tables(0).NewRow
            drv.Item("LOCATION") = ""
            drv.Item("LOCATION") = ""
            ' Putting a blank row first makes the default location an empty string, which is the
            ' value then stored in the session, so the first load passes "" as the location
            ' filter.
            ds.Tables(0).Rows.InsertAt(drv, 0)
            drpLocation.DataSource = ds.Tables(0)
            drpLocation.DataBind()
            If (ds.Tables(0).Rows.Count > 0) Then
                HttpContext.Current.Session("Location") = ds.Tables(0).Rows(0).Item("LOCATION")
            Else
                HttpContext.Current.Session.Remove("Location")
            End If
            Dim dst As New DataSet
            objDevices.GetDeviceList(dst, 0, "", "", "", "", "", "")
            drv = dst.Tables(0).NewRow
            drv.Item("DeviceName") = "--Select--"
            drv.Item("DeviceId") = 0
            ' The placeholder row with DeviceId 0 sits at index 0, so the session initially holds
            ' 0 and CreateGrid asks for logs with device id 0.
            dst.Tables(0).Rows.InsertAt(drv, 0)
            drpDevice.DataTextField = "DeviceName"
            drpDevice.DataValueField = "DeviceId"
            drpDevice.DataSource = dst
            drpDevice.DataBind()
            If (dst.Tables(0).Rows.Count > 0) Then
                HttpContext.Current.Session("DeviceId") = dst.Tables(0).Rows(0).Item("DeviceId")
            Else
                HttpContext.Current.Session.Remove("DeviceId")
            End If

            ' LiveTransactionsParameters hands its choices on in the query string.
            If Request.QueryString("DeviceId") IsNot Nothing Then
                ' Query string values override the defaults just seeded, so the session matches
                ' what the dropdowns show before CreateGrid reads it.
                drpDevice.SelectedValue = Request.QueryString("DeviceId")
                HttpContext.Current.Session("DeviceId") = drpDevice.SelectedValue
            End If
            If Request.QueryString("Location") IsNot Nothing Then
                drpLocation.SelectedValue = Request.QueryString("Location")
                HttpContext.Current.Session("Location") = drpLocation.SelectedValue
            End If
            If Request.QueryString("RecordCount") IsNot Nothing Then txtRecordCount.Text = Request.QueryString("RecordCount")

            ' Stores the raw textbox text here; the parsing below replaces it with an integer on
            ' the same request.
            HttpContext.Current.Session("RecordCount") = txtRecordCount.Text
            HttpContext.Current.Session("PageSize") = txtPageSize.Text
            CreateGrid()
        End If
        Dim iPageSize As Integer = 15
        Try
            ' Text that is not a number, such as "abc" or an empty box, makes CInt throw, and the
            ' page size falls back to 15.
            iPageSize = CInt(txtPageSize.Text)
        Catch ex As Exception
            iPageSize = 15
        End Try
        HttpContext.Current.Session("PageSize") = iPageSize

        Dim iRecordCount As Integer = 5000
        Try
            ' Any unparsable record count is replaced by 5000, so CreateGrid never receives a
            ' non-numeric limit.
            iRecordCount = CInt(txtRecordCount.Text)
        Catch ex As Exception
            iRecordCount = 5000
        End Try
        HttpContext.Current.Session("RecordCount") = iRecordCount

        ' Callbacks skip the first-load branch, so the grid is rebuilt here with the session
        ' values written just above.
        If (IsCallback) Then
            CreateGrid()
        End If
    End Sub

    ''' <summary>
    ''' Reads device id, location, record count and page size from the session, each with the same
    ''' default used in RebindGrid. It then fetches that many log rows for the device and location,
    ''' binds them to the grid and stamps the refresh time.
    ''' </summary>
    Public Sub CreateGrid()
        Dim objDevice As New RealBioLibrary.DeviceManagement
        Dim ds As New DataSet
        Dim iDeviceId As Integer = 0
        If (HttpContext.Current.Session("DeviceId") IsNot Nothing) Then
            Try
                ' A missing or non-numeric DeviceId leaves 0, the same value as the "--Select--"
                ' row.
                iDeviceId = CInt(HttpContext.Current.Session("DeviceId"))
            Catch ex As Exception
                iDeviceId = 0
            End Try
        End If
        Dim strLocation As String = ""
        If (HttpContext.Current.Session("Location") IsNot Nothing) Then
            Try
                strLocation = CStr(HttpContext.Current.Session("Location"))
            Catch ex As Exception
                strLocation = ""
            End Try
        End If
        Dim iRecordCount As Integer = 5000
        If (HttpContext.Current.Session("RecordCount") IsNot Nothing) Then
            Try
                iRecordCount = CInt(HttpContext.Current.Session("RecordCount"))
            Catch ex As Exception
                iRecordCount = 5000
            End Try
        End If
        objDevice.GetDeviceLogList(ds, iDeviceId, "", iRecordCount, False, strLocation)
        Dim iPageSize As Integer = 15
        If (HttpContext.Current.Session("PageSize") IsNot Nothing) Then
            Try
                iPageSize = CInt(HttpContext.Current.Session("PageSize"))
            Catch ex As Exception
                iPageSize = 15
            End Try
        End If
        grid1.PageSize = iPageSize
        grid1.DataSource = ds
        grid1.DataBind()
        updateTime()
    End Sub

    Public Sub updateTime()
        ltUpdateTime.Text = DateTime.Now.ToString("dd/MMM/yyyy hh:mm:ss tt")
    End Sub

    Public Sub UpdateGridAutomatically()
        ' Registers a timer named "UpdateTimer" with a 10000 ms interval that targets DoNothing
        ' and UpdateGrid. CancelUpdateGridAutomatically removes it by that same name.
        CreateTimer("UpdateTimer", "DoNothing", "UpdateGrid", 10000)
    End Sub


    Public Sub CancelUpdateGridAutomatically()
        CancelTimer("UpdateTimer")
    End Sub

    ''' <summary>
    ''' Exists only as a server-side target for the timer, so each tick makes a round trip without
    ''' changing any state.
    ''' </summary>
    Public Sub DoNothing()
        'Do nothing since we only need to refresh the page.
    End Sub

    Protected Sub drpDevice_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpDevice.SelectedIndexChanged
        Dim iDeviceId As Integer = CInt(drpDevice.SelectedValue)
        ' Session.Add replaces any existing value under the key, so the next CreateGrid call sees
        ' the newly chosen device.
        HttpContext.Current.Session.Add("DeviceId", iDeviceId)
    End Sub
    Protected Sub drpLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpLocation.SelectedIndexChanged
        HttpContext.Current.Session.Add("Location", drpLocation.SelectedValue)
    End Sub

    Protected Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        ' Uses only session values, so the dropdown change handlers must have stored the current
        ' selections before the grid is rebuilt.
        CreateGrid()
    End Sub
End Class
