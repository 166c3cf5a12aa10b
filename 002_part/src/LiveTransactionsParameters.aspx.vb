' Fills the live-transaction filter lists once per visit, adding an "All" device entry, and on Go
' sends the chosen filters to devicetransactions.aspx as query values.
Imports FenreNorLibrary
Imports Obout.Grid

Partial Class LiveTransactionsParameters
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Filling only on first load keeps the user's selections across postbacks, because
        ' rebinding would reset them before btnGo_Click reads them.
        If Not IsPostBack Then
            Dim oDevice As New FenreNorLibrary.DeviceManagement

            Dim dsList As New DataSet
            oDevice.GetDeviceList(dsList, 0, "", "", "", "", "", "")

            Dim newRow As DataRow = dsList.Tables(0).NewRow()

            newRow("DeviceName") = "All" ' The text to display 
            newRow("DeviceId") = 0 ' The value to use when requested through .SelectedValue etc. 

            ' Inserting at index 0 makes "All" the first and default choice, which sends DeviceId
            ' 0.
            dsList.Tables(0).Rows.InsertAt(newRow, 0)

            drpDevice.DataTextField = "DeviceName"
            drpDevice.DataValueField = "DeviceId"
            drpDevice.DataSource = dsList
            drpDevice.DataBind()

            Dim ds As New DataSet
            oDevice.GetLocation(ds)
            drpLocation.DataTextField = "LOCATION"
            drpLocation.DataValueField = "LOCATION"
            drpLocation.DataSource = ds
            drpLocation.DataBind()

            txtRecordCount.Text = "15"
        End If

    End Sub

    Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        ' UrlEncode stops spaces or ampersands in a location from breaking the query string.
        Response.Redirect("~/devicetransactions.aspx?DeviceId=" & Server.UrlEncode(drpDevice.SelectedValue) & "&RecordCount=" & Server.UrlEncode(txtRecordCount.Text) & "&Location=" & Server.UrlEncode(drpLocation.SelectedValue))
    End Sub

End Class
