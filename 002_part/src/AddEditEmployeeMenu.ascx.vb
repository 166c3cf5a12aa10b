Imports System.Web

Partial Class AddEdit_EmployeeMenu
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Runs on every request, postbacks included. It loads the employee named by the EmployeeId
    ''' query string, shows that employee in the header labels, picks the tab for the current page
    ''' on first load only, and prunes the tab strip whenever a Command parameter is present.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        trEmployee.Visible = True
        EasymenuTabStrip.Visible = True

        Dim intEmployeeId As Integer
        ' A missing EmployeeId converts to 0, while non-numeric text makes CInt throw.
        intEmployeeId = CInt(Request.QueryString("EmployeeId"))
        Dim objEmployee As New FenreNorLibrary.EmployeeManagement
        Dim dsEmployee As DataSet = Nothing
        Dim intError As Integer

        intError = 0
        ' A nonzero intError ends the load here, so the labels stay blank, no tab is selected and
        ' no tabs are removed.
        objEmployee.GetEmployeeDetails(intEmployeeId, dsEmployee, intError)
        If intError <> 0 Then
            Exit Sub
        End If

        ' A zero error code is taken to mean the first table holds at least one row; only row 0 is
        ' read.
        lblEmployeeId.Text = dsEmployee.Tables(0).Rows(0).Item("EmployeeId")
        lblEmployeeName.Text = dsEmployee.Tables(0).Rows(0).Item("EmployeeName")

        If Not Page.IsPostBack Then
            Dim strPath As String
            strPath = CStr(Request.Url.AbsolutePath).ToLower
            ' Matching is by substring, so order matters: "editemployeepersonal" is tested before
            ' "editemployee" because the shorter text is contained in the longer, and a path like
            ' /EditEmployeePersonal.aspx would otherwise select the EditEmployee tab.
            If strPath.ToLower.Contains("editemployeepersonal") Then
                Me.EasymenuTabStrip.SelectedItemId = "EditEmployeePersonal"
            ElseIf strPath.ToLower.Contains("editemployee") Then
                Me.EasymenuTabStrip.SelectedItemId = "EditEmployee"
            ElseIf strPath.ToLower.Contains("employeedocuments") Then
                Me.EasymenuTabStrip.SelectedItemId = "EmployeeDocuments"
            ElseIf strPath.ToLower.Contains("employeeleaverecords") Then
                Me.EasymenuTabStrip.SelectedItemId = "EmployeeLeaveRecords"
            ElseIf strPath.ToLower.Contains("employeeleavesummary") Then
                Me.EasymenuTabStrip.SelectedItemId = "EmployeeLeaveSummary"
            ElseIf strPath.ToLower.Contains("employeeondutyrecords") Then
                Me.EasymenuTabStrip.SelectedItemId = "EmployeeOnDutyRecords"
            ElseIf strPath.ToLower.Contains("employeepunchrecords") Then
                Me.EasymenuTabStrip.SelectedItemId = "EmployeePunchRecords"
            ElseIf strPath.ToLower.Contains("employeeauditlog") Then
                Me.EasymenuTabStrip.SelectedItemId = "EmployeeAuditLog"
            ElseIf strPath.ToLower.Contains("employeeattendancelogs") Then
                Me.EasymenuTabStrip.SelectedItemId = "EmployeeAttendanceLogs"
            ElseIf strPath.ToLower.Contains("employeeshiftschedule") Then
                Me.EasymenuTabStrip.SelectedItemId = "EmployeeShiftSchedule"
            ElseIf strPath.ToLower.Contains("employeepayslipdocuments") Then
                Me.EasymenuTabStrip.SelectedItemId = "EmployeePayslipDocuments"
            End If
        End If

        ' Any Command value, even an empty "?Command=", counts as present. The strip is narrowed
        ' to 150, and of the tabs selected above only EditEmployee is kept. This runs on postbacks
        ' too, not just the first load.
        If Not Request.QueryString("Command") Is Nothing Then
            Me.EasymenuTabStrip.Width = "150"
            Me.EasymenuTabStrip.RemoveItemByID("EditEmployeePersonal")
            Me.EasymenuTabStrip.RemoveItemByID("EmployeeDocuments")
            Me.EasymenuTabStrip.RemoveItemByID("EmployeeLeaveRecords")
            Me.EasymenuTabStrip.RemoveItemByID("EmployeeLeaveSummary")
            Me.EasymenuTabStrip.RemoveItemByID("EmployeeOnDutyRecords")
            Me.EasymenuTabStrip.RemoveItemByID("EmployeePunchRecords")
            Me.EasymenuTabStrip.RemoveItemByID("EmployeeAuditLog")
            Me.EasymenuTabStrip.RemoveItemByID("EmployeeAttendanceLogs")
            Me.EasymenuTabStrip.RemoveItemByID("EmployeeShiftSchedule")
            Me.EasymenuTabStrip.RemoveItemByID("EmployeePayslipDocuments")
        End If

    End Sub
End Class
