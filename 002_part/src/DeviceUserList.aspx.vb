' Shows the users of one device in grid1. The device id is read from the DeviceId query string on
' the first request only, and the grid stays unbound when that id is missing, non-numeric or zero.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Obout.Grid
Imports System.Web.UI.HtmlControls

Public Class DeviceUserList
    Inherits System.Web.UI.Page

    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack() Then
            CreateGrid()
        End If
    End Sub

    Public Sub CreateGrid()
        Dim objDevice As New FenreNorLibrary.DeviceManagement
        Dim flds As New DataSet
        Dim DeviceId As Integer = 0
        If Request.QueryString("DeviceId") IsNot Nothing Then
            Try
                DeviceId = CInt(Request.QueryString("DeviceId"))
            Catch ex As Exception
                DeviceId = 0
            End Try
        End If
        If DeviceId <> 0 Then
            objDevice.GetDeviceUserList(DeviceId, flds)
            grid1.DataSource = flds
            grid1.DataBind()
        End If
    End Sub
End Class
