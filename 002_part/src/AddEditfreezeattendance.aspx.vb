' Lets a user add, edit or delete a freeze record defined by a day, month and year. On first load
' the record id from the query string is kept in a label, the stored date is loaded, and the year,
' month and day dropdowns are built and preselected. Changing the year or month rebuilds the day
' list through one shared handler. btnOK_Click reads the label and the button text to choose
' between adding, saving and deleting.
Imports System
Imports System.String
Imports System.Web
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Web.HttpContext
Imports System.Math
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Web.UI.webcontrols
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Collections.ArrayList

Partial Public Class AddEdit_AddEditfreezeattendance
    Inherits System.Web.UI.Page
    Public FreezeMonthId As Integer
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Response.Redirect("~/Freezeattendance.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This is set on every load so that a year change posts back and reaches
        ' drpMonth_SelectedIndexChanged.
        drpYear.AutoPostBack = True
        If Not IsPostBack Then
            Dim ActualDay As Integer = 0
            Dim FreezeMonth As Integer = 0
            Dim FreezeYear As Integer = 0

            btnOK.Text = "Add"
            lblFreezeMonthId.Text = 0
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    ' A non-numeric Code falls back to 0, leaving the page in add mode with the
                    ' current month and year.
                    FreezeMonthId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    FreezeMonthId = 0
                End Try

                lblFreezeMonthId.Text = FreezeMonthId
                If FreezeMonthId <> 0 Then
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If
                    Dim mse As New FenreNorLibrary.Masters
                    Dim myds As New DataSet()
                    ' Only the first row is read; its year, month and day are kept to preselect
                    ' the dropdowns below.
                    mse.GetFreezeMonthDetail(FreezeMonthId, myds)
                    FreezeYear = CInt(myds.Tables(0).Rows(0).Item("FreezeYear"))
                    FreezeMonth = CInt(myds.Tables(0).Rows(0).Item("FreezeMonth"))
                    ActualDay = CInt(myds.Tables(0).Rows(0).Item("FreezeDay"))
                End If
            End If
            Dim inti As Integer = 0
            drpMonth.Items.Clear()
            inti = -20
            ' Forty years are offered, from twenty before the current year to nineteen after. A
            ' stored year outside this span is added to the list so it can be selected.
            While inti < 20
                drpYear.Items.Add(CStr(Now().Year + inti))
                inti = inti + 1
            End While
            ' For example, a stored year thirty years before the current one is inserted at the
            ' top so the list stays ascending, while a later one is appended.
            If FreezeYear <> 0 AndAlso drpYear.Items.FindByText(CStr(FreezeYear)) Is Nothing Then
                If FreezeYear < Now().Year Then
                    drpYear.Items.Insert(0, CStr(FreezeYear))
                Else
                    drpYear.Items.Add(CStr(FreezeYear))
                End If
            End If
            If FreezeYear <> 0 Then drpYear.Text = CStr(FreezeYear) Else drpYear.Text = CStr(Now().Year)

            inti = 0
            While inti < 12
                ' Months are zero-padded, "01" to "09" then "10" to "12", so the text set on the
                ' following lines matches an item.
                If inti < 9 Then drpMonth.Items.Add("0" + CStr(inti + 1)) Else drpMonth.Items.Add(CStr(inti + 1))
                inti = inti + 1
            End While
            If FreezeMonth <> 0 Then
                If FreezeMonth < 10 Then drpMonth.Text = "0" + CStr(FreezeMonth) Else drpMonth.Text = CStr(FreezeMonth)
            Else
                If Now.Month < 10 Then drpMonth.Text = "0" + CStr(Now.Month) Else drpMonth.Text = CStr(Now.Month)
            End If


            ' The year and month texts form a yyyy-MM-01 string for CDate. For February in a leap
            ' year, one month later minus one day is the 29th, so 29 days are listed.
            Dim startDate As DateTime = CDate(drpYear.Text + "-" + drpMonth.Text + "-01")
            'GET END DATE OF THE MONTH 
            Dim endDate As DateTime = startDate.AddMonths(1).AddDays(-1)
            Dim str_end_date As Integer = endDate.Day
            inti = 0
            drpDay.Items.Clear()
            While inti < str_end_date
                drpDay.Items.Add(CStr(inti + 1))
                inti = inti + 1
            End While
            ' Day 1 is the default and is replaced by the stored day when one was loaded.
            drpDay.Text = 1

            If ActualDay <> 0 Then
                drpDay.Text = CStr(ActualDay)
            End If
        End If

    End Sub

    ''' <summary>
    ''' This handles both dropdowns. The day list is rebuilt and reset to 1, so picking February
    ''' after day 31 of January leaves day 1 selected.
    ''' </summary>
    Protected Sub drpMonth_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpMonth.SelectedIndexChanged, drpYear.SelectedIndexChanged
        'DECLARE STARTDATE VARIABLE 
        Dim startDate As DateTime = CDate(drpYear.Text + "-" + drpMonth.Text + "-01")
        'GET END DATE OF THE MONTH 
        Dim endDate As DateTime = startDate.AddMonths(1).AddDays(-1)
        Dim str_end_date As Integer = endDate.Day
        Dim inti As Integer = 0
        drpDay.Items.Clear()
        While inti < str_end_date
            drpDay.Items.Add(CStr(inti + 1))
            inti = inti + 1
        End While
        drpDay.Text = 1
    End Sub
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim Msg As FenreNorLibrary.Masters = New FenreNorLibrary.Masters()
        ' The id comes back from the label because the field is not kept between requests. A
        ' nonzero id with Save updates, a nonzero id with any other text deletes, and zero adds.
        FreezeMonthId = CInt(lblFreezeMonthId.Text)

        If FreezeMonthId <> 0 Then
            If btnOK.Text.ToLower = "save" Then
                Msg.AddEditFreezeRecord(CInt(drpDay.Text), CInt(drpMonth.Text), CInt(drpYear.Text), FreezeMonthId)
                ltlMessage.Text = "Record saved successfully."
                btnOK.Enabled = False
            Else
                Msg.DeleteFreezeRecord(FreezeMonthId)
                ltlMessage.Text = "Record deleted successfully."
                btnOK.Enabled = False
            End If
        Else
            Dim existallocations As Integer = 0
            ' FreezeMonthId is 0 here, so the same call that updates receives no existing id.
            Msg.AddEditFreezeRecord(CInt(drpDay.Text), CInt(drpMonth.Text), CInt(drpYear.Text), FreezeMonthId)
            ltlMessage.Text = "Record details added successfully."
            ' Disabling the button after success stops a second submission of the same record.
            btnOK.Enabled = False
        End If
    End Sub
End Class
