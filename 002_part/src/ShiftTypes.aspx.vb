' On every load, postbacks included, the page fetches the shift list through Masters into a fresh
' DataSet and binds it to grid1.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Obout.Grid
Imports FenreNorLibrary
Imports System.Data

Partial Public Class ShiftTypes
    Inherits System.Web.UI.Page

    Protected Sub RebindGrid(sender As Object, e As System.EventArgs) Handles Me.Load

        CreateGrid()
    End Sub

    Sub CreateGrid()
        'get the resultset of shifts
        Dim objDesignation As Masters
        Dim dsDesignation As DataSet


        objDesignation = New Masters
        dsDesignation = New DataSet()

        ' The False argument is passed to GetShifts unchanged, and the filled DataSet becomes the
        ' grid's source.
        objDesignation.GetShifts(dsDesignation, False)

        grid1.DataSource = dsDesignation
        grid1.DataBind()
    End Sub
End Class
