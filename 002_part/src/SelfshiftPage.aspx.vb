' Shows a one-month calendar of the signed-in employee's shifts. On first load, Page_Load stores a
' filter limiting rows to the session's employee and passes it to BindShiftDetails.
' BindShiftDetails takes the month from the SpecificMonth query value or the current date, fetches
' the shifts, builds one HTML cell per day through getEvents, and binds dlCalendar. The calendar
' header links to the previous and next months through that same query value. Both links and
' RfreshData move to another month by starting a new request.
Imports FenreNorLibrary
Imports FenreNorWebSDK
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web

Public Class SelfshiftPage
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The filter is kept in ViewState so it survives postbacks; it reads as Nothing until set.
    ''' </summary>
    Protected Property FilterCondition() As String
        Get
            Return TryCast(Me.ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            Me.ViewState("FilterCondition") = value
        End Set
    End Property
    Dim strEmpId As String
    Dim strEmpName As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("EmpID") IsNot Nothing Then
            strEmpId = Session("EmpID").ToString
            strEmpName = Session("EmpName").ToString
            Dim dt As DateTime = DateTime.Now
            Dim strdate As String = dt.ToString()
            Dim d As DateTime = Convert.ToDateTime(strdate.ToString())
            Dim xMon As Integer = d.Month
            Dim stMon As String = xMon.ToString()
            Dim styear As String = d.Year.ToString()
            If Not IsPostBack Then
                FilterCondition = ""
                ' The condition fragment starts with "and" and is handed to GetShiftList
                ' unchanged, limiting rows to the employee whose ID is in the session.
                FilterCondition = " and Employees.ID = " & Session("ID").ToString & " "

                BindShiftDetails(FilterCondition)
            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub
    ''' <summary>
    ''' Every row is compared by its formatted date, so time of day is ignored. A row for that day
    ''' with shift A from 09:00 to 17:00 adds " Shift :A &lt;br/&gt;From : 09:00  To : 17:00 ". With
    ''' no match, only "&lt;br/&gt;" comes back.
    ''' </summary>
    Public Function getEvents(ByVal dDate As DateTime, ByVal dTable As DataTable) As String
        Dim sOut As [String] = "<br/>"
        For Each row As DataRow In dTable.Rows
            If (Convert.ToDateTime(row("AttendanceDate").ToString()).ToString("dd MMM, yyyy") = dDate.ToString("dd MMM, yyyy")) Then

                sOut = sOut + Convert.ToString(" Shift :") + row("Shift") + " "
                sOut += "<br/>From : " & Convert.ToDateTime(row("BeginTime")).ToString("HH:mm") & "  To : " & Convert.ToDateTime(row("EndTime")).ToString("HH:mm") & " "
            End If
        Next
        Return sOut
    End Function
    Public Function bWorkingDay(ByVal bDate As DateTime) As Boolean
        ' The test compares the abbreviated weekday name, so it is True only where the current
        ' culture writes Sunday as "Sun"; those days get the red styling.
        If bDate.ToString("ddd") = "Sun" Then
            Return True
        Else
            Return False
        End If
    End Function
    Protected Sub dlCalendar_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs)
        Dim dateDisp As DateTime
        If (Request("SpecificMonth") IsNot Nothing) Then
            dateDisp = Convert.ToDateTime(Request("SpecificMonth"))
        Else
            dateDisp = DateTime.Now
        End If
        If (e.Item.ItemType = ListItemType.Header) Then

            ' Each link carries a full dd-MMMM-yyyy date, which Convert.ToDateTime parses on the
            ' next request. AddMonths clamps the day, so 31 March steps back to 28 or 29 February.
            CType(e.Item.FindControl("lblLeft"), Label).Text = "<a style=color:#11CBF5 href=SelfshiftPage.aspx?SpecificMonth=" + dateDisp.AddMonths(-1).ToString("dd-MMMM-yyyy") + ">" + dateDisp.AddMonths(-1).ToString("MMMM yyyy") + "</a>"
            CType(e.Item.FindControl("lblMiddle"), Label).Text = dateDisp.ToString("MMMM yyyy")
            CType(e.Item.FindControl("lblRight"), Label).Text = "<a style=color:#11CBF5 href=SelfshiftPage.aspx?SpecificMonth=" + dateDisp.AddMonths(1).ToString("dd-MMMM-yyyy") + ">" + dateDisp.AddMonths(1).ToString("MMMM yyyy") + "</a>"

        End If
    End Sub
    Protected Sub RfreshData(ByVal sender As Object, ByVal e As EventArgs)
        ' The dropdown's selected value becomes SpecificMonth, so the whole page reloads for that
        ' month.
        Response.Redirect("SelfshiftPage.aspx?SpecificMonth=" & Convert.ToString((CType(sender, DropDownList).SelectedValue)))
    End Sub

    Sub BindShiftDetails(ByVal strfilter As String)
        Dim dateDisp As DateTime
        If (Request("SpecificMonth") IsNot Nothing) Then
            dateDisp = Convert.ToDateTime(Request("SpecificMonth"))
        Else
            dateDisp = DateTime.Now
        End If
        Dim Obj As New FenreNorLibrary.EssManagement
        Dim objDs As New DataSet
        Call Obj.GetShiftList(objDs, strfilter)
        Dim dtEvent As New DataTable("DailyEvents")
        dtEvent = objDs.Tables(0)
        Dim dtDisp As New DataTable
        dtDisp.Columns.Add("Day")
        dtDisp.Columns.Add("Data")

        ' There is one row per day, so item index i-1 matches day i. February 2024, for example,
        ' gives 29 rows.
        For i As Integer = 1 To DateTime.DaysInMonth(dateDisp.Year, dateDisp.Month)
            Dim dispDate As New DateTime(dateDisp.Year, dateDisp.Month, i)
            Dim rowD As DataRow = dtDisp.NewRow()
            If Not bWorkingDay(dispDate) Then
                ' Each cell shows the day number, the abbreviated weekday in blue, and that day's
                ' shifts.
                rowD("Data") = Convert.ToString(i.ToString() + "<br/><div style='color:#0000FF;font-weight:bold;'>" + dispDate.ToString("ddd") + "<span style='color:#0080FF;font-weight:bold;font-size:12px;'> ") & getEvents(dispDate, dtEvent)
            Else
                rowD("Data") = Convert.ToString(i.ToString() + "<br/><div style='color:#FF0000;font-weight:bold;'>" + dispDate.ToString("ddd") + "<span style='color:#F66E67;font-weight:bold;font-size:12px;'> ") & getEvents(dispDate, dtEvent)
            End If
            dtDisp.Rows.Add(rowD)
        Next
        dlCalendar.DataSource = dtDisp
        dlCalendar.DataBind()

        ' Today's cell is outlined only when the shown month and year are the current ones; item
        ' index Day-1 locates it.
        If dateDisp.Year = DateTime.Now.Year Then
            If dateDisp.Month = DateTime.Now.Month Then
                For Each item As DataListItem In dlCalendar.Items
                    If (item.ItemIndex = DateTime.Now.Day - 1) Then
                        item.BorderStyle = BorderStyle.Solid
                        item.BorderColor = Color.Red
                        item.BorderWidth = 1
                    End If
                Next
            End If
        End If
    End Sub

End Class
