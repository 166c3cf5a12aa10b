Imports System.Data
Imports System.Data.OleDb
Imports System.Web.UI.WebControls

Partial Class AllShiftPage
    Inherits System.Web.UI.Page
    Dim strEmpId As String
    Dim strEmpName As String

    Protected Property FilterCondition() As String
        Get
            Return TryCast(ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            ViewState("FilterCondition") = value
        End Set
    End Property

    ''' <summary>
    ''' Runs on every request. Without a session EmpID it only emits a script that sends the parent
    ''' window to the login page. On the first request it builds the department and company filter,
    ''' draws the shift calendar for one employee and then binds the employee list. Postbacks leave
    ''' binding to the event handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Session("EmpID") Is Nothing Then
            strEmpId = Session("EmpID").ToString()
            strEmpName = Session("EmpName").ToString()

            If Not IsPostBack Then
                FilterCondition = ""

                ' A searchdeptId kept in session takes the place of the user's own DepartmentId;
                ' CompanyId always comes from the user's session.
                If Session("searchdeptId") Is Nothing Then
                    FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                Else
                    FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString() & " and Companies.CompanyId = " & Session("CompanyId").ToString() & " "
                End If

                ' searchempId is written by grv_EmpList_SelectedIndexChanged and stays in session,
                ' so a fresh load or month navigation keeps showing the last selected employee.
                ' Without it the calendar shows the logged-in user's own Session("ID").
                If Session("searchempId") Is Nothing Then
                    iblviewshiftname.Text = " Shift Details Of " & strEmpName
                    Dim strfilter As String = " and Employees.ID = " & Session("ID").ToString() & " "
                    BindShiftDetails(strfilter)
                Else
                    iblviewshiftname.Text = " Shift Details Of " & Session("searchempName").ToString()
                    Dim strfilter As String = " and Employees.ID = " & Session("searchempId").ToString() & " "
                    BindShiftDetails(strfilter)
                End If
                BindEmployeeList(FilterCondition)

            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../SamayEssWeb/Default.aspx'; </script>")
        End If
    End Sub

    ''' <summary>
    ''' The filter is an SQL fragment that starts with " and ", so it can be appended to
    ''' GetAllEmployeesList's own conditions. Any exception is turned into a client alert instead of
    ''' leaving the page.
    ''' </summary>
    Sub BindEmployeeList(ByVal FilterCondition As String)
        Try
            Dim ds As New DataSet
            Dim objEmployee As New FenreNorLibrary.EssManagement
            objEmployee.GetAllEmployeesList(ds, FilterCondition)

            grv_EmpList.DataSource = ds
            grv_EmpList.DataBind()

            ' Column 2 is hidden only after DataBind has run. SelectedIndexChanged makes it
            ' visible again before the next bind.
            grv_EmpList.Columns(2).Visible = False

        Catch ex As Exception
            ClientScript.RegisterStartupScript(Me.GetType(), "EmpListError", "<script type='text/javascript'>alert('Unable to load the employee list.');</script>")

        End Try
    End Sub

    ''' <summary>
    ''' The grid is bound by hand rather than through a data source control, so each page change
    ''' must rebind it with the filter kept in ViewState.
    ''' </summary>
    Protected Sub grv_EmpList_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        grv_EmpList.PageIndex = e.NewPageIndex
        BindEmployeeList(FilterCondition)
    End Sub

    ''' <summary>
    ''' Dates are compared as "dd MMM, yyyy" strings, so a row matches dDate at any time of day.
    ''' Each matching row adds its shift name and its begin and end times as HH:mm. The string
    ''' starts with "&lt;br/&gt;", so a day with no rows gives just a line break.
    ''' </summary>
    Public Function getEvents(dDate As DateTime, dTable As DataTable) As String
        Dim strEvents As String = "<br/>"

        For Each dr As DataRow In dTable.Rows()
            If Convert.ToDateTime(dr("AttendanceDate").ToString()).ToString("dd MMM, yyyy") = dDate.ToString("dd MMM, yyyy") Then
                strEvents += Convert.ToString(" Shift :") & dr("Shift") & " "
                strEvents += "<br/>From : " & Convert.ToDateTime(dr("BeginTime")).ToString("HH:mm") & _
                    "  To : " & Convert.ToDateTime(dr("EndTime")).ToString("HH:mm") & " "
            End If
        Next

        Return strEvents
    End Function

    ''' <summary>
    ''' Returns True only when the abbreviated day name is "Sun", which depends on the current
    ''' culture giving that text. BindShiftDetails uses True to pick the red styling.
    ''' </summary>
    Public Function bWorkingDay(ByVal bDate As DateTime) As Boolean
        If bDate.ToString("ddd") = "Sun" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only the header item is changed. It reads the month from the same SpecificMonth query value
    ''' that BindShiftDetails uses, so the heading and the calendar body agree.
    ''' </summary>
    Protected Sub dlCalendar_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs)
        '---Get the requested start date of the calendar---
        Dim startDate As Date
        If Not (Request("SpecificMonth")) Is Nothing Then
            startDate = Convert.ToDateTime(Request("SpecificMonth"))
        Else
            startDate = DateTime.Now
        End If
        If e.Item.ItemType = ListItemType.Header Then
            '---Set up Navigation links for previous and next months---
            Dim lblLeft As Label = e.Item.FindControl("lblLeft")
            ' The link writes the date as "dd-MMMM-yyyy" so that Convert.ToDateTime can read it
            ' back on the next request. AddMonths clamps the day, so the 31st of a month followed
            ' by a 30-day month links to the 30th.
            lblLeft.Text = "<a style=color:#11CBF5 href=AllShiftPage" & ".aspx?SpecificMonth=" & _
            startDate.AddMonths(-1).ToString("dd-MMMM-yyyy") & ">" & _
            startDate.AddMonths(-1).ToString("MMMM yyyy") & "</a>"

            '---Set up the heading for the current month---
            Dim lblMiddle As Label = e.Item.FindControl("lblMiddle")
            lblMiddle.Text = startDate.ToString("MMMM yyyy")

            Dim lblRight As Label = e.Item.FindControl("lblRight")
            lblRight.Text = "<a style=color:#11CBF5 href=AllShiftPage" & ".aspx?SpecificMonth=" & _
            startDate.AddMonths(1).ToString("dd-MMMM-yyyy") & ">" & _
            startDate.AddMonths(1).ToString("MMMM yyyy") & "</a>"
        End If

    End Sub

    Protected Sub RfreshData(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Loads every shift row for the filtered employee once, then builds one table row per day of
    ''' the shown month. Each row's Data column holds HTML with the day number, the weekday name and
    ''' that day's shifts from getEvents. The table is bound to dlCalendar, and today's cell is
    ''' outlined.
    ''' </summary>
    Sub BindShiftDetails(ByVal strfilter As String)
        Dim startDate As Date
        If Not (Request("SpecificMonth")) Is Nothing Then
            startDate = Convert.ToDateTime(Request("SpecificMonth"))
        Else
            startDate = DateTime.Now
        End If
        Dim ds As New DataSet
        Dim objEmployee As New FenreNorLibrary.EssManagement
        objEmployee.GetShiftList(ds, strfilter)

        Dim dTable As New DataTable("DailyEvents")
        ' dTable becomes the first table returned by GetShiftList. getEvents scans it in full for
        ' every day of the month.
        dTable = ds.Tables(0)

        Dim tb1 As New DataTable
        tb1.Columns.Add("Day")
        tb1.Columns.Add("Data")

        '---loop through each day of the month---
        For i As Integer = 1 To Date.DaysInMonth(startDate.Year, startDate.Month)
            '---create a new datetime obj for each date---
            Dim dDate As New DateTime(startDate.Year, startDate.Month, i)
            '---create a new row in the DataTable---
            Dim dr As DataRow = tb1.NewRow()
            '---display the appropriate events for this date---
            If bWorkingDay(dDate) = False Then
                ' Days that are not Sunday get blue weekday text, and their shift text follows
                ' inside the span.
                dr("Data") = Convert.ToString(i.ToString() & "<br/><div style='color:#0000FF;font-weight:bold;'>" & _
                   dDate.ToString("ddd") & "<span style='color:#0080FF;font-weight:bold;font-size:11px;'> ") + getEvents(dDate, dTable)
            Else

                dr("Data") = Convert.ToString(i.ToString() & "<br/><div style='color:#FF0000;font-weight:bold;'>" & _
                    dDate.ToString("ddd") & "<span style='color:#F66E67;font-weight:bold;font-size:11px;'> ") + getEvents(dDate, dTable)

            End If
            '---add the new row to the DataTable---
            tb1.Rows.Add(dr)
        Next

        '---bind the data source---
        dlCalendar.DataSource = tb1
        dlCalendar.DataBind()

        ' Today is outlined only when the shown month and year are the current ones. Items hold
        ' one entry per day starting at day 1, so the 15th is item index 14.
        If startDate.Year = DateTime.Now.Year Then
            If startDate.Month = DateTime.Now.Month Then
                For Each Item As DataListItem In dlCalendar.Items
                    If Item.ItemIndex = (DateTime.Now.Day - 1) Then
                        Item.BorderStyle = BorderStyle.Solid
                        Item.BorderColor = Drawing.Color.Red
                        Item.BorderWidth = 1
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes the whole data row clickable by posting back "Select$&lt;row index&gt;". GridView
    ''' treats this as a Select command, which raises SelectedIndexChanged.
    ''' </summary>
    Protected Sub grv_EmpList_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs)
        If e.Row.RowType = DataControlRowType.DataRow Then
            e.Row.ToolTip = "Click to view shift details."
            e.Row.Attributes("onclick") = Page.ClientScript.GetPostBackClientHyperlink(grv_EmpList, "Select$" + e.Row.RowIndex.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Stores the clicked row's name from cell 1 and its data key in session so that later requests
    ''' keep this employee. It then redraws the calendar and rebinds the list.
    ''' </summary>
    Protected Sub grv_EmpList_SelectedIndexChanged(sender As Object, e As EventArgs)
        grv_EmpList.Columns(2).Visible = True

        Session("searchempName") = grv_EmpList.SelectedRow.Cells(1).Text
        Session("searchempId") = grv_EmpList.SelectedDataKey.Value

        iblviewshiftname.Text = " Shift Details Of " & Session("searchempName").ToString()
        Dim strfilter As String = " and Employees.ID = " & Session("searchempId").ToString() & " "
        BindShiftDetails(strfilter)

        If Session("searchdeptId") Is Nothing Then
            ' Rebuilds the filter from the same session sources as Page_Load, here with the ids in
            ' quotes, and keeps it in ViewState for paging.
            FilterCondition = " and Employees.DepartmentId = '" & Session("DepartmentId").ToString() & "' and Companies.CompanyId = '" & Session("CompanyId").ToString() & "' "
        Else
            FilterCondition = " and Employees.DepartmentId = '" & Session("searchdeptId").ToString() & "' and Companies.CompanyId = '" & Session("CompanyId").ToString() & "' "
        End If

        BindEmployeeList(FilterCondition)
    End Sub

End Class
