Imports System.Web.Services
Imports FenreNorLibrary
Imports FenreNorWebSDK

Partial Class GetTransactions
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Produces a pipe-delimited summary with one line per user for the TDate day, giving device,
    ''' id, name, date, first punch and last punch.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim recvStr As Date
        ' A missing or unparsable TDate ends the request with status 400 and an empty body.
        If Not Date.TryParse(Request.QueryString("TDate"), recvStr) Then
            Response.StatusCode = 400
            Return
        End If

        Dim str As New System.Text.StringBuilder

        Try
            Dim obj As New DeviceManagement
            Dim dsAllTransactions As New Data.DataSet

            obj.GetDeviceLogsForXML(dsAllTransactions, recvStr)

            Dim DtAllTrans As DataTable
            Dim view0 As DataView = dsAllTransactions.Tables(0).DefaultView()
            ' ToTable(True, "UserId") builds a separate table of distinct user ids, so removing
            ' log rows later does not change the loop's row count.
            DtAllTrans = view0.ToTable(True, "UserId")

            For i = 0 To DtAllTrans.Rows.Count - 1

                Dim userid As String = DtAllTrans.Rows(i).Item("UserId").ToString
                Dim strValue As String = ""
                Dim dateTemp As Date = recvStr
                Dim datetempString As String = dateTemp.ToString("MM/dd/yyyy") & " 00:00:00"
                ' Every log row for the user is fetched. FirstPunch and LastPunch come from the
                ' first and last matching rows, so they are the earliest and latest times only if
                ' the logs arrive in time order.
                Dim drResult As System.Data.DataRow() = dsAllTransactions.Tables(0).Select("UserId= '" & userid & "'")
                Dim strData = ""

                strValue = ""
                If drResult.Length > 0 Then
                    ' With punches 08:55, 13:00 and 18:05, the line ends "|08:55:00|18:05:00|".
                    If drResult.Length > 1 Then

                        strData = drResult(0).Item("DeviceName").ToString & "|" & drResult(0).Item("UserId").ToString & "|" & drResult(0).Item("EmployeeName").ToString _
                            & "|" & CDate(drResult(0).Item("LogDate").ToString).ToString("yyyy-MM-dd") & "|" & CDate(drResult(0).Item("LogDate").ToString).ToString("HH:mm:ss") _
                            & "|" & CDate(drResult(drResult.Length - 1).Item("LogDate").ToString).ToString("HH:mm:ss") & "|"
                    Else
                        ' A single punch leaves LastPunch empty, so the line ends with "||".
                        strData = drResult(0).Item("DeviceName").ToString & "|" & drResult(0).Item("UserId").ToString & "|" & drResult(0).Item("EmployeeName").ToString _
                        & "|" & CDate(drResult(0).Item("LogDate").ToString).ToString("yyyy-MM-dd") & "|" & CDate(drResult(0).Item("LogDate").ToString).ToString("HH:mm:ss") _
                        & "||"

                    End If

                End If

                If drResult.Length > 0 Then
                    str.AppendLine(strData)
                End If

                ' Rows already summarised are removed from the source table, which keeps later
                ' Select calls scanning fewer rows.
                DeleteFromDatatble(drResult, dsAllTransactions.Tables(0))



            Next
        Catch ex As Exception
            ' Any failure while building the lines returns status 500 and writes no partial
            ' output.
            Response.StatusCode = 500
            Return
        End Try

        Dim strOut As String = ""
        Dim StrContent As String = ""

        StrContent = vbCrLf & "DeviceName|ID|Name|Date|FirstPunch|LastPunch|" & vbCrLf
        StrContent += str.ToString
        ' The length counts the header and data text but not the wrapper tags; with no users the
        ' content is CRLF, the 45-character header and CRLF, giving "<Start Content Length= 49>".
        strOut = "<Start Content Length= " & StrContent.Length.ToString & ">"
        strOut += StrContent
        strOut += "</Start>"
        Response.Write(strOut)


    End Sub

    ''' <summary>
    ''' Each row passed in must belong to dtTable, because Rows.Remove works on that table's own
    ''' rows.
    ''' </summary>
    Private Sub DeleteFromDatatble(ByVal drResult As System.Data.DataRow(), ByRef dtTable As DataTable)

        For Each dr As System.Data.DataRow In drResult
            dtTable.Rows.Remove(dr)
        Next
    End Sub

End Class
