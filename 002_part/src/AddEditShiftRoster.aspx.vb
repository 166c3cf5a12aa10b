' Lets a user add, edit or delete a shift roster record. Page_Load reads the record id from the
' query string, keeps it in a label so it survives the postback, and sets the button text to Add,
' Save or Delete. btnOK_Click later reads both back to choose which library call to make.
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

Partial Public Class AddEdit_AddEditShiftRoster
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' This field is reset on every request, so btnOK_Click reloads it from lblShiftRosterId
    ''' instead of relying on it across postbacks.
    ''' </summary>
    Public ShiftRosterId As Integer
    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Response.Redirect("../ShiftRosters.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            btnOK.Text = "Add"
            ' Zero in this label means add mode for btnOK_Click.
            lblShiftRosterId.Text = 0
            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    ' A non-numeric Code falls back to 0, which leaves the page in add mode.
                    ShiftRosterId = CInt(Request.QueryString("Code"))
                Catch ex As Exception
                    ShiftRosterId = 0
                End Try

                lblShiftRosterId.Text = ShiftRosterId
                If ShiftRosterId <> 0 Then
                    ' Any Command value, as in Code=5&Command=1, switches to delete mode; without
                    ' one the record is edited.
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If
                    Dim mse As New FenreNorLibrary.Masters
                    Dim myds As New DataSet()
                    mse.GetShiftRostersDetails(ShiftRosterId, myds)
                    ' The lookup must return at least one row; only the first row of the first
                    ' table is read.
                    txtShiftRosterName.Text = CStr(myds.Tables(0).Rows(0).Item("ShiftRosterName"))
                    txtDescription.Text = CStr(myds.Tables(0).Rows(0).Item("Description"))
                End If
            End If
        End If
    End Sub
    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim Msg As FenreNorLibrary.Masters = New FenreNorLibrary.Masters()
        ' The action comes from the stored id and the button text: a nonzero id with Save updates,
        ' a nonzero id with any other text deletes, and zero adds.
        ShiftRosterId = CInt(lblShiftRosterId.Text)
        If ShiftRosterId <> 0 Then
            If btnOK.Text.ToLower = "save" Then
                If txtShiftRosterName.Text = "" Then
                    ltlMessage.Text = " ShiftRoster Name cannot be blank."
                    Return
                End If
                Dim Result As Integer
                ' Single quotes are dropped and each '#' becomes "@123456" in both fields, so
                ' "Day's #1" is sent as "Days @1234561". A Result of 1 is reported as a duplicate
                ' name.
                Msg.AddEditShiftRoster(txtShiftRosterName.Text.Replace("'", "").Replace("#", "@123456"), ShiftRosterId, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), Result)
                If Result = 1 Then
                    ltlMessage.Text = "Duplicate shift roster name."
                Else
                    ltlMessage.Text = "shift roster details saved successfully."
                    ' Disabling the button after success stops the same change from being
                    ' submitted again.
                    btnOK.Enabled = False
                End If
            Else
                Dim Result As Integer
                Msg.DeleteShiftRoster(ShiftRosterId, Result)
                ' A Result of 1 means linked records prevented the delete.
                If Result = 1 Then
                    ltlMessage.Text = "Records with this shiftroster exist. Unable to delete."
                Else
                    ltlMessage.Text = "shiftroster deleted successfully."
                    btnOK.Enabled = False
                End If
            End If
        Else
            If txtShiftRosterName.Text = "" Then
                ltlMessage.Text = " shiftroster Name cannot be blank."
                Return
            End If

            Dim Result As Integer = 0
            ' ShiftRosterId is 0 here, so the same call that edits receives no existing id.
            Msg.AddEditShiftRoster(txtShiftRosterName.Text.Replace("'", "").Replace("#", "@123456"), ShiftRosterId, txtDescription.Text.Replace("'", "").Replace("#", "@123456"), Result)
            If Result = 1 Then
                ltlMessage.Text = "Error: Duplicate shiftroster."
            Else
                ltlMessage.Text = "shiftroster details added successfully."
                btnOK.Enabled = False
            End If
        End If
    End Sub
End Class
