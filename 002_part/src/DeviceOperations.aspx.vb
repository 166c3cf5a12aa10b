' Shows a paged grid of the rows GetDeviceOperationList returns, filtered by device, location and
' a record limit. On first load the Load handler fills the location and device lists, each with an
' extra top entry, and seeds session with their first values. On every request it parses the
' page-size and record-count boxes into session. The two dropdown change handlers overwrite
' DeviceId and Location in session, and CreateGrid reads all four values back. Refreshes come from
' the first load, the Go button or a callback, and a named timer can be started or cancelled.
Imports System.Data

Public Class DeviceOperations
    Inherits OboutInc.oboutAJAXPage
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents drpDevice As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpLocation As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtRecordCount As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtPageSize As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btnGo As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnStart As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ltUpdateTime As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents cpUpdateTime As Global.OboutInc.CallbackPanel
    Protected WithEvents tplEditBtn As Global.Obout.Grid.GridTemplate
    Protected WithEvents tplDeleteBtn As Global.Obout.Grid.GridTemplate
    Protected WithEvents grid1 As Global.Obout.Grid.Grid
    Protected WithEvents cpUpdateGrid As Global.OboutInc.CallbackPanel

    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.Global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.Global_asax)
        End Get
    End Property

    ''' <summary>
    ''' Runs before the dropdown change and Go click handlers, so page size and record count are
    ''' already in session when those handlers fire.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim objDevMgmt As New FenreNorLibrary.DeviceManagement
            Dim ds As New DataSet
            objDevMgmt.GetLocation(ds)
            drpLocation.DataTextField = "LOCATION"
            drpLocation.DataValueField = "LOCATION"

            ' A blank location entry goes first, so session Location starts with that entry's
            ' value.
            Dim NewRow As DataRow
            NewRow = ds.Tables(0).NewRow()
            NewRow = ds.Tables(0).NewRow()
            NewRow("LOCATION") = ""
            NewRow("LOCATION") = ""
            ds.Tables(0).Rows.InsertAt(NewRow, 0)

            drpLocation.DataSource = ds.Tables(0)
            drpLocation.DataBind()

            If (ds.Tables(0).Rows.Count > 0) Then
                HttpContext.Current.Session("Location") = ds.Tables(0).Rows(0)("LOCATION")
            Else
                HttpContext.Current.Session.Remove("Location")
            End If

            ' The device list is fetched with a record count of 0 and empty filters; the dropdown
            ' shows DeviceName and uses DeviceId as each item's value.
            Dim dsDevices As New DataSet
            objDevMgmt.GetDeviceList(dsDevices, 0, "", "", "", "", "", "")

            ' A "--Select--" row with DeviceId 0 goes first, so session DeviceId starts at 0 and
            ' CreateGrid passes 0 until a device is picked.
            NewRow = dsDevices.Tables(0).NewRow()
            NewRow("DeviceName") = "--Select--"
            NewRow("DeviceId") = 0
            dsDevices.Tables(0).Rows.InsertAt(NewRow, 0)
            drpDevice.DataTextField = "DeviceName"
            drpDevice.DataValueField = "DeviceId"
            drpDevice.DataSource = dsDevices
            drpDevice.DataBind()

            If (dsDevices.Tables(0).Rows.Count > 0) Then
                HttpContext.Current.Session("DeviceId") = dsDevices.Tables(0).Rows(0)("DeviceId")
            Else
                HttpContext.Current.Session.Remove("DeviceId")
            End If

            ' CreateGrid reads these raw strings on first load because the parsing below runs
            ' after it, and its own conversion falls back to the defaults if they are not numeric.
            HttpContext.Current.Session("RecordCount") = Me.txtRecordCount.Text
            HttpContext.Current.Session("PageSize") = Me.txtPageSize.Text

            CreateGrid()
        End If

        Dim intPageSize As Integer = 15

        ' Empty or non-numeric text throws on conversion: "30" gives 30, while "" gives 15.
        Try
            intPageSize = CType(txtPageSize.Text, Int32)
        Catch ex As Exception
            intPageSize = 15
        End Try
        HttpContext.Current.Session("PageSize") = intPageSize

        Dim intRecordCount As Integer = 1000

        Try
            intRecordCount = CType(txtRecordCount.Text, Int32)
        Catch ex As Exception
            intRecordCount = 1000
        End Try

        HttpContext.Current.Session("RecordCount") = intRecordCount

        ' Callback requests rebuild the grid only after the session values above have been
        ' refreshed.
        If IsCallback Then
            CreateGrid()
        End If
    End Sub

    Public Sub CreateGrid()
        Dim objDevMgmt As New FenreNorLibrary.DeviceManagement
        Dim ds As New DataSet

        Dim intDeviceId As Integer = 0

        ' A DeviceId that cannot be converted leaves 0, the same value the "--Select--" entry
        ' carries.
        If Not HttpContext.Current.Session("DeviceId") Is Nothing Then
            Try
                intDeviceId = CType(HttpContext.Current.Session("DeviceId"), Int32)
            Catch ex As Exception
                intDeviceId = 0
            End Try
        End If

        Dim strLocation As String = ""

        If Not HttpContext.Current.Session("Location") Is Nothing Then
            Try
                strLocation = CType(HttpContext.Current.Session("Location"), String)
            Catch ex As Exception
                strLocation = ""
            End Try
        End If

        Dim intRecordCount As Integer = 1000

        If Not HttpContext.Current.Session("RecordCount") Is Nothing Then
            Try
                intRecordCount = CType(HttpContext.Current.Session("RecordCount"), Int32)
            Catch ex As Exception
                intRecordCount = 1000
            End Try
        End If

        ' Device, record limit and location all come from session rather than the controls, so the
        ' Load and change handlers must store them first.
        objDevMgmt.GetDeviceOperationList(ds, intDeviceId, intRecordCount, strLocation)


        Dim intPageSize As Integer = 15

        If Not HttpContext.Current.Session("PageSize") Is Nothing Then
            Try
                intPageSize = CType(HttpContext.Current.Session("PageSize"), Int32)
            Catch ex As Exception
                intPageSize = 15
            End Try
        End If

        ' A missing or non-integer page size has already fallen back to 15 here.
        grid1.PageSize = intPageSize
        grid1.DataSource = ds
        grid1.DataBind()

        updateTime()
    End Sub

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        CreateGrid()
    End Sub

    Protected Sub drpDevice_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpDevice.SelectedIndexChanged
        ' SelectedValue holds the DeviceId column, so it converts to an integer, and "--Select--"
        ' gives 0. Session.Add replaces the earlier DeviceId before btnGo_Click reads it.
        Dim intDeviceId As Integer = CType(drpDevice.SelectedValue, Int32)
        HttpContext.Current.Session.Add("DeviceId", intDeviceId)
    End Sub

    Protected Sub drpLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpLocation.SelectedIndexChanged
        ' Fires before btnGo_Click, so the same postback's CreateGrid sees the new location.
        HttpContext.Current.Session.Add("Location", drpLocation.SelectedValue)
    End Sub

    Public Sub updateTime()
        ' Shows the server's local time on a 12-hour clock with an AM/PM marker each time
        ' CreateGrid finishes.
        Me.ltUpdateTime.Text = DateTime.Now.ToString("dd/MMM/yyyy hh:mm:ss tt")

    End Sub

    Public Sub UpdateGridAutomatically()
        ' Starts a timer named UpdateTimer; CancelUpdateGridAutomatically must use the same name
        ' to stop it.
        CreateTimer("UpdateTimer", "DoNothing", "UpdateGrid", 10000)
    End Sub

    Public Sub CancelUpdateGridAutomatically()
        CancelTimer("UpdateTimer")
    End Sub

    ''' <summary>
    ''' Empty method whose name CreateTimer receives as its second argument.
    ''' </summary>
    Public Sub DoNothing()

    End Sub
End Class
