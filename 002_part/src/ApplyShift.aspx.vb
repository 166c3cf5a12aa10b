Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.webcontrols
Imports System.Web.UI.HtmlControls
Imports System
Imports System.Web.Security
Imports System.Data
Imports System.Data.SqlClient
Imports System.Resources
Imports FenreNorLibrary

Partial Public Class ApplyShift
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds Session("ID"), while strEmpCode below holds Session("EmpID"). All three fields are
    ''' refilled from the session on every request, including postbacks.
    ''' </summary>
    Dim strEmpId As String
    Dim strEmpName As String
    Dim strEmpCode As String

#Region "Properties"

    ''' <summary>
    ''' Stored in ViewState so the filter built on first load survives postbacks. It reads as
    ''' Nothing until Page_Load sets it.
    ''' </summary>
    Protected Property FilterCondition() As String
        Get
            Return TryCast(ViewState("FilterCondition"), String)
        End Get
        Set(ByVal value As String)
            ViewState("FilterCondition") = value
        End Set
    End Property


#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The session must contain "EmpID" before any work is done. Without it, a startup script
        ' sends the parent window to Default.aspx, and nothing is bound.
        If (Not (Session("EmpID") Is Nothing)) Then

            strEmpId = Session("ID").ToString()
            strEmpName = Session("EmpName").ToString()
            strEmpCode = Session("EmpID").ToString()

            If (Not IsPostBack) Then

                Me.FilterCondition = ""

                ' A department chosen through "searchdeptId" replaces the user's own department,
                ' but the company always comes from the session. For example, DepartmentId 5 and
                ' CompanyId 2 give " and Employees.DepartmentId = 5 and Companies.CompanyId = 2 ".
                If (Session("searchdeptId") Is Nothing) Then

                    Me.FilterCondition = " and Employees.DepartmentId = " & Session("DepartmentId").ToString & " and Companies.CompanyId = " & Session("CompanyId").ToString & " "
                Else

                    Me.FilterCondition = " and Employees.DepartmentId = " & Session("searchdeptId").ToString & " and Companies.CompanyId = " & Session("CompanyId").ToString & " "
                End If

              
                ' Both dropdowns are bound only on the first request. Later postbacks keep their
                ' items and selections through view state.
                LoadEmplyoeeList(FilterCondition)
                LoadShiftDetails()

            End If
        Else
            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>window.parent.location.href = '../Default.aspx'; </script>")

        End If

    End Sub

    ''' <summary>
    ''' Binds the employee dropdown from the filtered list. When rows exist, a "- Select -" row with
    ''' Id 0 is inserted at index 0, which btn_Apply_Click treats as no selection. With no rows, a
    ''' single "No Data Found" item with an empty value is added instead.
    ''' </summary>
    Sub LoadEmplyoeeList(ByVal strFilter As String)
        Me.drp_EmpName.ClearSelection()
        Dim dsEmployee As New DataSet()
        Dim Essobj As New EssManagement
        Dim dr As DataRow

        Essobj.GetAllEmployeesList(dsEmployee, strFilter)

        If (dsEmployee.Tables.Count > 0 AndAlso dsEmployee.Tables(0).Rows.Count > 0) Then
            dr = dsEmployee.Tables(0).NewRow()
            dr("Id") = 0
            dr("EmployeeId") = "- Select -"

            dsEmployee.Tables(0).Rows.InsertAt(dr, 0)

            drp_EmpName.DataSource = dsEmployee
            drp_EmpName.DataTextField = "EmployeeId"
            drp_EmpName.DataValueField = "Id"
            drp_EmpName.DataBind()


        Else

            Dim ditem As New ListItem("No Data Found", "")

            drp_EmpName.Items.Insert(0, ditem)

        End If

    End Sub

    ''' <summary>
    ''' Works like LoadEmplyoeeList with no filter, putting a "- Select -" row with ShiftId 0 first.
    ''' When no shifts come back, it shows "No Data Found" with an empty value.
    ''' </summary>
    Sub LoadShiftDetails()
        Me.drp_ShiftName.ClearSelection()
        Dim dsShiftDetails As New DataSet()
        Dim Essobj As New EssManagement
        Dim dr As DataRow

        Essobj.GetAllShiftList(dsShiftDetails, "")

        If (dsShiftDetails.Tables.Count > 0 AndAlso dsShiftDetails.Tables(0).Rows.Count > 0) Then
            dr = dsShiftDetails.Tables(0).NewRow()
            dr("ShiftId") = 0
            dr("Shift") = "- Select -"

            dsShiftDetails.Tables(0).Rows.InsertAt(dr, 0)

            drp_ShiftName.DataSource = dsShiftDetails
            drp_ShiftName.DataTextField = "Shift"
            drp_ShiftName.DataValueField = "ShiftId"
            drp_ShiftName.DataBind()


        Else

            Dim ditem As New ListItem("No Data Found", "")

            drp_ShiftName.Items.Insert(0, ditem)

        End If

    End Sub

    Protected Sub drpEmpName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drp_EmpName.SelectedIndexChanged
        Dim dsEmp As New DataSet
        Dim strsID As String = drp_ShiftName.SelectedItem.Value
        Dim Essobj As New EssManagement

        ' Looks up the selected employee by its Id value, which is "0" when the placeholder is
        ' chosen. If a row comes back, its EmployeeName column is written into txt_EmpCode.
        Essobj.GetEmployeeDetailsById(dsEmp, drp_EmpName.SelectedItem.Value)

        If dsEmp.Tables.Count > 0 AndAlso dsEmp.Tables(0).Rows.Count > 0 Then

            txt_EmpCode.Text = dsEmp.Tables(0).Rows(0)("EmployeeName").ToString()

        End If

    End Sub

    Protected Sub drpShiftName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drp_ShiftName.SelectedIndexChanged
        Dim dsShift As New DataSet
        Dim strFilter As String = ""
        Dim Essobj As New EssManagement

        ' Index 0 is the "- Select -" placeholder. In that case the filter stays empty, so the
        ' check below clears the time boxes even though the full shift list is fetched.
        If (Me.drp_ShiftName.SelectedIndex <> 0) Then
            strFilter = " and ShiftId = " & Me.drp_ShiftName.SelectedItem.Value
        End If

        Essobj.GetAllShiftList(dsShift, strFilter)

        If strFilter <> "" AndAlso dsShift.Tables.Count > 0 AndAlso dsShift.Tables(0).Rows.Count > 0 Then

            ' Times are shown as 24-hour "HH:mm". For example, a BeginTime of 2:30 PM is displayed
            ' as 14:30.
            txtBeginTime.Text = Convert.ToDateTime(dsShift.Tables(0).Rows(0)("BeginTime")).ToString("HH:mm")
            txtEndTime.Text = Convert.ToDateTime(dsShift.Tables(0).Rows(0)("EndTime")).ToString("HH:mm")
        Else
            txtBeginTime.Text = ""
            txtEndTime.Text = ""

        End If

    End Sub

    Protected Sub btn_Apply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Apply.Click

        ' An employee is rejected both when the value is empty (the "No Data Found" item) and when
        ' the placeholder at index 0 is selected. The shift dropdown is checked the same way.
        If drp_EmpName.SelectedValue.ToString() = "" OrElse drp_EmpName.SelectedIndex = 0 Then
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "Alert", "alert('Select Employee Name.');", True)
            drp_EmpName.Focus()
        ElseIf drp_ShiftName.SelectedValue.ToString() = "" OrElse drp_ShiftName.SelectedIndex = 0 Then
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "Alert", "alert('Select Shift Name.');", True)
            drp_ShiftName.Focus()
        Else

            Dim objEss As New EssEmployee
            Dim objMang As New EssManagement
            Dim AttendanceDate As DateTime
            Dim todate As DateTime
            ' Each non-empty box is parsed, and the two results are combined with AndAlso, so
            ' either failure makes validDates False. An empty box leaves its date at
            ' DateTime.MinValue, but the next check catches empty boxes first.
            Dim validDates As Boolean = True
            If txt_FromDate.Text <> "" Then
                validDates = DateTime.TryParse(txt_FromDate.Text, AttendanceDate)


            End If
            If txt_ToDate.Text <> "" Then
                validDates = DateTime.TryParse(txt_ToDate.Text, todate) AndAlso validDates

            End If

            If txt_FromDate.Text = "" OrElse txt_ToDate.Text = "" Then

                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Select Fromdate and Todate .');", True)

            ElseIf Not validDates OrElse AttendanceDate > todate Then
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Select Fromdate and Todate Correctly.');", True)

            Else

                objEss.EmployeeId = drp_EmpName.SelectedItem.Value
                objEss.ShiftId = CInt(drp_ShiftName.SelectedItem.Value)
                Dim strstartdate As DateTime = Convert.ToDateTime(Me.txt_FromDate.Text)
                Dim endDate As DateTime = Convert.ToDateTime(Me.txt_ToDate.Text)
                Dim result As Integer = 0


                ' Calls AddEmpshift once per calendar day, both ends included. For example, the
                ' 1st to the 3rd makes three calls. Each call overwrites result, so only the last
                ' day's outcome decides the message below.
                Dim day As DateTime = strstartdate
                While day <= endDate
                    objEss.AttendanceDate = day
                    objMang.AddEmpshift(objEss, result)
                    day = day.AddDays(1)

                End While

                ' A result of 0 shows success and resets every input. A result of 1 shows an
                ' error, and any other value shows no message.
                If result = 0 Then
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Successfully assign shifts.');", True)
                    drp_EmpName.SelectedIndex = 0
                    txt_EmpCode.Text = ""
                    drp_ShiftName.SelectedIndex = 0
                    txtBeginTime.Text = ""
                    txtEndTime.Text = ""
                    txt_FromDate.Text = ""
                    ' New DateTime() is DateTime.MinValue, which clears the calendar selection.
                    cal_FromDate.SelectedDate = New DateTime()
                    txt_ToDate.Text = ""
                    cal_ToDate.SelectedDate = New DateTime()

                ElseIf result = 1 Then
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "ErrorAlert", "alert('Could not able to Add. Please contact admin.');", True)
                End If
            End If

        End If
    End Sub

End Class
