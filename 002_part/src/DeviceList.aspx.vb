' Shows a paged grid of devices filtered by name, location, sort settings and a record limit. The
' Load handler fills the location list once, then on every request parses the page-size and
' record-count boxes into session. The location change handler also writes to session, and
' CreateGrid reads those values back whenever the first load, the Go button or a callback asks for
' a refresh. CreateGrid ends by stamping the refresh time, and a named timer can be started or
' cancelled.
Imports System.Data
Imports System.Web.HttpContext

Public Class DeviceList
    Inherits OboutInc.oboutAJAXPage
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Server controls declared for the page markup; WithEvents lets the Handles clauses below
    ''' attach to their events.
    ''' </summary>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtDeviceName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents drpLocation As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtRecordCount As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents drpSortBy As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpSort As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtPageSize As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btnGo As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ltUpdateTime As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents cpUpdateTime As Global.OboutInc.CallbackPanel
    Protected Column12 As Global.Obout.Grid.Column
    Protected WithEvents tplEditBtn As Global.Obout.Grid.GridTemplate
    Protected WithEvents tplDeleteBtn As Global.Obout.Grid.GridTemplate
    Protected WithEvents tplViewBtn As Global.Obout.Grid.GridTemplate
    Protected WithEvents DeviceStatusTemplate As Global.Obout.Grid.GridTemplate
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
    ''' Runs on every request before control change and click events, so the session values it
    ''' writes are in place when drpLocation_SelectedIndexChanged and btnGo_Click run.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim objDevMgmt As New FenreNorLibrary.DeviceManagement
            Dim ds As New DataSet
            objDevMgmt.GetLocation(ds)
            drpLocation.DataTextField = "LOCATION"
            drpLocation.DataValueField = "LOCATION"

            ' A blank entry is inserted at index 0 so it becomes the first item in the location
            ' list.
            Dim NewRow As DataRow
            NewRow = ds.Tables(0).NewRow()
            NewRow = ds.Tables(0).NewRow()
            NewRow("LOCATION") = ""
            NewRow("LOCATION") = ""
            ds.Tables(0).Rows.InsertAt(NewRow, 0)

            drpLocation.DataSource = ds.Tables(0)
            drpLocation.DataBind()

            ' Because of the inserted row, row 0 is that blank entry, so session Location starts
            ' with its value.
            If (ds.Tables(0).Rows.Count > 0) Then
                Current.Session("Location") = ds.Tables(0).Rows(0)("LOCATION")
            Else
                Current.Session.Remove("Location")
            End If

            ' CreateGrid reads these raw text values on first load, because the parsing below runs
            ' after it; CreateGrid's own conversion turns them into integers or its defaults.
            Current.Session("RecordCount") = Me.txtRecordCount.Text
            Current.Session("PageSize") = Me.txtPageSize.Text

            CreateGrid()
        End If

        Dim intPageSize As Integer = 15

        ' Empty or non-numeric text makes the conversion throw, so the default is used: "25" gives
        ' 25, while "abc" gives 15.
        Try
            intPageSize = CType(txtPageSize.Text, Int32)
        Catch ex As Exception
            intPageSize = 15
        End Try
        Current.Session("PageSize") = intPageSize

        Dim intRecordCount As Integer = 1000

        Try
            intRecordCount = CType(txtRecordCount.Text, Int32)
        Catch ex As Exception
            intRecordCount = 1000
        End Try

        Current.Session("RecordCount") = intRecordCount

        ' On callback requests the grid is rebuilt here, after the session values have been
        ' refreshed from the boxes.
        If IsCallback Then
            CreateGrid()
        End If
    End Sub

    ''' <summary>
    ''' Session.Add replaces any earlier Location, and because this fires before btnGo_Click, the
    ''' same postback's CreateGrid uses the new location.
    ''' </summary>
    Protected Sub drpLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpLocation.SelectedIndexChanged
        Current.Session.Add("Location", drpLocation.SelectedValue)
    End Sub

    ''' <summary>
    ''' Location, record limit and page size come from session with fallbacks, while the sort
    ''' settings are read straight from the dropdowns.
    ''' </summary>
    Public Sub CreateGrid()
        Dim objDevMgmt As New FenreNorLibrary.DeviceManagement
        Dim ds As New DataSet

        ' Single quotes are stripped and each # is replaced by a fixed token before the name goes
        ' to GetDeviceList.
        Dim strDeviceName As String = txtDeviceName.Text.Replace("'", "").Replace("#", "@123456")
        Dim strGisZone As String = ""

        Dim strSortBy As String = ""

        Dim strLocation As String = ""

        If Not Current.Session("Location") Is Nothing Then
            Try
                strLocation = CType(Current.Session("Location"), String)
            Catch ex As Exception
                strLocation = ""
            End Try
        End If

        Dim intRecordCount As Integer = 1000

        If Not Current.Session("RecordCount") Is Nothing Then
            Try
                intRecordCount = CType(Current.Session("RecordCount"), Int32)
            Catch ex As Exception
                intRecordCount = 1000
            End Try
        End If

        ' strGisZone and strSortBy are passed as empty strings here.
        objDevMgmt.GetDeviceList(ds, intRecordCount, drpSortBy.SelectedValue, drpSort.SelectedValue, strDeviceName, strGisZone, strSortBy, strLocation)


        Dim intPageSize As Integer = 15

        ' A missing page size, or one that cannot be converted, falls back to 15.
        If Not Current.Session("PageSize") Is Nothing Then
            Try
                intPageSize = CType(Current.Session("PageSize"), Int32)
            Catch ex As Exception
                intPageSize = 15
            End Try
        End If

        grid1.PageSize = intPageSize


        grid1.DataSource = ds
        grid1.DataBind()

        updateTime()
    End Sub

    Public Sub updateTime()
        ' Shows the server's local time on a 12-hour clock with an AM/PM marker, marking when the
        ' grid was last rebuilt.
        Me.ltUpdateTime.Text = DateTime.Now.ToString("dd/MMM/yyyy hh:mm:ss tt")

    End Sub

    Public Sub UpdateGridAutomatically()
        ' Registers a timer named UpdateTimer; CancelUpdateGridAutomatically stops it by that same
        ' name, so the two strings must match.
        CreateTimer("UpdateTimer", "DoNothing", "UpdateGrid", 10000)
    End Sub

    Public Sub CancelUpdateGridAutomatically()
        CancelTimer("UpdateTimer")
    End Sub

    ''' <summary>
    ''' Empty method whose name is passed to CreateTimer as its second argument.
    ''' </summary>
    Public Sub DoNothing()

    End Sub

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        CreateGrid()
    End Sub
End Class
