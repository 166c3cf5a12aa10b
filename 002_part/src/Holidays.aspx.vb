Imports System.Data
Imports System.Drawing.Imaging
Imports System.Web.UI
Imports FenreNorLibrary.ApplicationObject
Imports FenreNorLibrary

Public Partial Class Holidays
    Inherits Page
    Implements System.Web.SessionState.IRequiresSessionState


    ''' <summary>
    ''' On the first load only, fills the year list with twenty entries, from ten years before the
    ''' current year Y to nine after (Y-10 through Y+9), and selects Y. Groups are loaded before
    ''' CreateGrid runs because CreateGrid reads the group selection. Postbacks skip all of this so
    ''' the user's choices are kept.
    ''' </summary>
    Protected Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim startYear As Integer = -10
            drpYear.Items.Clear()
            While startYear < 10
                drpYear.Items.Add(CStr(Now.Year + startYear))
                startYear += 1
            End While
            drpYear.Text = CStr(Now.Year)
            Call LoadHolidayGroup()
            CreateGrid()
        End If
    End Sub
    ''' <summary>
    ''' Puts an "--All--" entry with id 0 at the top only when more than one group comes back. With
    ''' exactly one group, only that group is listed. With none, the list stays empty.
    ''' </summary>
    Private Sub LoadHolidayGroup()

        Dim objMaster As New Masters
        Dim ds As New DataSet
        objMaster.GetHolidayGroups(ds, True)
        If ds.Tables(0).Rows.Count > 1 Then
            Dim dr As DataRow = ds.Tables(0).NewRow
            dr("HolidayGroupId") = 0
            dr("HolidayGroupName") = "--All--"
            ds.Tables(0).Rows.InsertAt(dr, 0)
        End If

        drpHolidayGroup.DataSource = ds.Tables(0).DefaultView
        drpHolidayGroup.DataTextField = "HolidayGroupName"
        drpHolidayGroup.DataValueField = "HolidayGroupId"
        drpHolidayGroup.DataBind()
    End Sub
    ''' <summary>
    ''' Clears the old message, then queries holidays for the selected year and group id, which is
    ''' "0" when "--All--" is chosen. If there are no groups, it shows a prompt and leaves the grid
    ''' unbound.
    ''' </summary>
    Public Sub CreateGrid()
        ltlMessage.Text = ""
        If drpHolidayGroup.Items.Count > 0 Then
            Dim objMaster As New Masters
            Dim ds As New DataSet
            objMaster.GetHolidays(CInt(drpYear.SelectedValue), drpHolidayGroup.SelectedValue.ToString, ds)
            grid1.DataSource = ds
            grid1.DataBind()
        Else
            ltlMessage.Text = "Please add holiday group first"
        End If
    End Sub
    ''' <summary>
    ''' Both filter lists rebuild the grid, so changing either the year or the group refreshes it.
    ''' </summary>
    Protected Sub drpYear_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpYear.SelectedIndexChanged
        CreateGrid()
    End Sub
    Protected Sub drpHolidayGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpHolidayGroup.SelectedIndexChanged
        CreateGrid()
    End Sub

End Class
