Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class Main
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On first load the frame shows Home.aspx. On every postback, the selected id of osm decides
    ''' which page the iframeContent frame loads, after a permission check for any user other than
    ''' MainAdmin.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If (Me.Page.IsPostBack = False) Then
            iframeContent.Attributes.Add("src", "Home.aspx")
        Else
            ' A missing session value becomes an empty string, so a user with no stored
            ' permissions fails every Contains check below, and any id listed in a Case sends the
            ' frame to NoPermission.aspx.
            Dim loggedUserPermissions As Object = If(Session("LoggedInUserPermissions"), "")
            ' Only the exact string "MainAdmin" skips the checks. Otherwise the value is searched
            ' by substring, so a string containing both "chkMasterDetails" and "chkDeviceManager"
            ' opens both of those groups.
            If Not loggedUserPermissions = "MainAdmin" Then
                ' Ids that are not named in any Case skip the checks and go straight to the
                ' routing below.
                Select Case osm.SelectedId
                    ' Each Case ties a group of ids to one permission name, and the user only
                    ' needs that name to appear somewhere in the permissions string.
                    Case "Companies", "Departments", "Holidays", "ShiftTypes", "LeaveTypes", "AttendanceRules", "Designations", "EmploymentTypes", "HolidayGroups", "MasterSettings"
                        ' Exit Sub keeps NoPermission.aspx as the src. Without it, the routing
                        ' below would replace the src with the requested page.
                        If Not loggedUserPermissions.Contains("chkMasterDetails") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "SystemUsers", "Roles"
                        If Not loggedUserPermissions.Contains("chkSystemUserManagement") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "DeviceList", "DeviceOperations", "LiveTransactionsParameters"
                        If Not loggedUserPermissions.Contains("chkDeviceManager") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "ImportEmployees", "ImportEmployeesPersonal", "ImportEmployeesOfficial"
                        If Not loggedUserPermissions.Contains("chkImportEmployeeRecords") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "ExportEmployees", "ExportEmployeesOfficial", "ExportEmployeesPersonal"
                        If Not loggedUserPermissions.Contains("chkExportEmployeeRecords") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "CalculateAttendance"
                        If Not loggedUserPermissions.Contains("chkCalculateAttendance") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "FreezeAttendance"
                        If Not loggedUserPermissions.Contains("chkFreezeAttendance") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    ' The permission name is matched exactly as written here, so the stored
                    ' permissions must use the same spelling for reports to open.
                    Case "DailyReports", "MonthlyReports", "YearlyReports", "LeaveRecordsReport", "OnDutyRecordsReport", "PunchRecordsReport", "PunchReportbyDateTimeReport"
                        If Not loggedUserPermissions.Contains("chkGenerateReoprts") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "ImportUsersfromUSB"
                        If Not loggedUserPermissions.Contains("chkImportUsersfromUSB") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "ImportTransactionfromUSB"
                        If Not loggedUserPermissions.Contains("chkImportTransactionsfromUSB") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "ImportEmployeesPictures"
                        If Not loggedUserPermissions.Contains("chkImportUserPics") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "EmailerSetup"
                        If Not loggedUserPermissions.Contains("chkEmailerSetup") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "BackupRestoreLogs"
                        If Not loggedUserPermissions.Contains("chkBackupRestoreLogs") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If
                    Case "ImportEmployeesShift"
                        If Not loggedUserPermissions.Contains("chkImportEmployeeShifts") Then
                            iframeContent.Attributes.Add("src", "NoPermission.aspx")
                            Exit Sub
                        End If

                End Select
            End If

            ' The order of these tests matters. Any id containing "Report", such as
            ' "MonthlyReports", becomes GenerateReport.aspx?ReportType=MonthlyReports, and this
            ' test runs before the "MasterSettings" one.
            If osm.SelectedId.Contains("Report") Then
                iframeContent.Attributes.Add("src", "GenerateReport.aspx?ReportType=" & osm.SelectedId)
            ElseIf osm.SelectedId.Contains("MasterSettings") Then
                ' Whatever submenu is involved, "MasterSettings" always opens on the DefaultShifts
                ' menu type.
                iframeContent.Attributes.Add("src", "MasterSettings.aspx?Menutype=DefaultShifts")
            Else
                ' Every other id maps straight to a page of the same name, so "Holidays" loads
                ' Holidays.aspx and the id must match an existing page file.
                iframeContent.Attributes.Add("src", osm.SelectedId + ".aspx")
            End If

        End If
    End Sub
    Protected Sub Page_Init(o As Object, e As EventArgs) Handles Me.Init
    End Sub

    ''' <summary>
    ''' Clear empties the session at once, so the rest of this request sees no stored permissions.
    ''' Abandon ends the session so the next request starts a fresh one, and the redirect then sends
    ''' the user to Default.aspx.
    ''' </summary>
    Protected Sub lnkLogOff_Click(sender As Object, e As EventArgs) Handles lnkLogOff.Click
        Session.Clear()
        Session.Abandon()
        Response.Redirect("Default.aspx")
    End Sub
End Class
