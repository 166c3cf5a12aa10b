Imports System.IO
Imports FenreNorLibrary
Imports FenreNorWebSDK

Partial Class Transactions
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Accepts a device upload only when Tdate is present. It records the transaction timestamp for
    ''' the device serial number, then stores the raw body in a newly named table.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then




            If (Not (Request.QueryString("Tdate") = "")) Then

                Dim inStream As Stream = Request.InputStream
                Dim objReader As New StreamReader(inStream)
                Dim recvStr As String = objReader.ReadToEnd()

                Dim dateTemp As Date = Request.QueryString("Tdate")
                Dim SerialNum As String = Request.QueryString("SNo")

                Dim objDevice As New DeviceManagement
                ' The timestamp is saved before the body is stored, so it is updated even if
                ' storing the data fails.
                objDevice.SetTransactionTimeStampBySNo(SerialNum, dateTemp)
                objDevice = Nothing
                objReader.Close()
                Try
                    ' The name is made of Tdate, the serial number and the current time to seven
                    ' fractional-second digits, so repeated uploads from the same device get
                    ' different table names.
                    Dim TableName = "Trans_" + CDate(Request.QueryString("Tdate")).ToString("yyyy_MM_dd_HH_mm_ss") + "_" + SerialNum + "_" + Now.ToString("yyyy_MM_dd_HH_mm_ss_fffffff")
                    Dim objDeviceMgnt As New DeviceManagement
                    objDeviceMgnt.AddTransactionToDB(TableName, recvStr)
                Catch ex As Exception
                    ' Any failure while storing redirects the response instead of writing it.
                    Response.Redirect("aaaaaaaaaaa.aspx")
                End Try


            End If

            ' The device always gets an empty body back.
            Response.Write("")

        End If
    End Sub

End Class
