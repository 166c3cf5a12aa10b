Imports System.Web.Services
Imports System.IO
Imports FenreNorWebSDK
Imports FenreNorLibrary

Partial Class UpdateUsers
    Inherits System.Web.UI.Page
    Public SetUserDateStamp As DateTime
    Private Shared Working As Boolean = False
    ''' <summary>
    ''' Handles user-list uploads in the same way as transaction uploads, but is keyed by Udate and
    ''' builds table names with a Users_ prefix.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not IsPostBack Then


            If (Not (Request.QueryString("Udate") = "")) Then
                Dim inStream As Stream = Request.InputStream
                Dim dateTemp As Date = Request.QueryString("Udate")
                Dim SerialNum As String = Request.QueryString("SNo")
                Dim objDevice As New DeviceManagement
                ' The user timestamp is updated before the body is read or stored, so it changes
                ' even if the later storage step fails.
                objDevice.SetUserTimeStampBySNo(SerialNum, dateTemp)
                objDevice = Nothing

                Dim objReader As New StreamReader(inStream)
                Dim recvStr As String = objReader.ReadToEnd()
                objReader.Close()


                Try

                    ' The name joins Udate, the serial number and the current time to seven
                    ' fractional digits, so each upload gets its own table.
                    Dim TableName = "Users_" + CDate(Request.QueryString("Udate")).ToString("yyyy_MM_dd_HH_mm_ss") + "_" + SerialNum + "_" + Now.ToString("yyyy_MM_dd_HH_mm_ss_fffffff")
                    Dim objDeviceMgnt As New DeviceManagement
                    objDeviceMgnt.AddUsersToDB(TableName, recvStr)
                Catch ex As Exception
                    ' A storage failure redirects the response and skips the empty write below.
                    Response.Redirect("aaaaaaaaaaa.aspx")
                End Try

                ' An empty body is written only when Udate is present; without Udate the response
                ' has no content.
                Response.Write("")
            End If

        End If


    End Sub

End Class
