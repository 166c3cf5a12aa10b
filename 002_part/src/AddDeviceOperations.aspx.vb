' Lists devices in an Obout grid one page at a time, filtered by the device name box and a
' session-held location, so the user can pick devices and an operation for them. Paging state
' lives in session under PageNumber, PageSize, TotalRecords and TotalPages. Navigation handlers
' move PageNumber, and DoPaging calls CreateGrid to bind that page and refresh the totals before
' it updates the label and buttons. btnOK_Click stores the chosen ids and operation in session and
' redirects.
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Collections
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Imports Obout.Grid

Imports FenreNorLibrary

Partial Class AddEdit_AddDeviceOperations
  Inherits System.Web.UI.Page

  Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


    ' The master page must hold an HtmlGenericControl with id body; otherwise TryCast gives
    ' Nothing and the next line throws.
    Dim objBody As HtmlGenericControl = TryCast(Master.FindControl("body"), HtmlGenericControl)
    objBody.Attributes.Add("onLoad", "assignEventsToCheckboxes();")

    ' This runs on every request, before any button handler, so the grid is rebound at the current
    ' page and then rebound again by the clicked handler.
    If Not (IsPostBack) Then btnFirst_Click(sender, e) Else DoPaging()
    ' The grid was already built above, so on first load CreateGrid read whatever
    ' Session("Location") held before LoadDropDownList sets it.
    If Not (IsPostBack) Then

      ' Clears the values btnOK_Click fills, so a fresh visit starts with no devices or operation
      ' chosen.
      HttpContext.Current.Session("DeviceIdList") = ""
      HttpContext.Current.Session("OperationType") = ""
      HttpContext.Current.Session("EmployeeIdList") = ""


      lblOpId.Text = 0
      Dim nCurrentStatus As Integer = 0
      LoadDropDownList()
    End If

  End Sub
  Public Sub RebindGrid(ByVal sender As Object, ByVal e As System.EventArgs)
    btnFirst_Click(sender, e)
  End Sub

#Region "Paging"

  ''' <summary>
  ''' A new name filter can shrink the results, so paging restarts at page 1.
  ''' </summary>
  Protected Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGo.Click
    Session("PageNumber") = 1
    btnFirst_Click(sender, e)

  End Sub
  Protected Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click
    Session("PageNumber") = 1
    DoPaging()
  End Sub
  Protected Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
    Session("PageNumber") = Session("PageNumber") - 1
    If Session("PageNumber") < 1 Then Session("PageNumber") = 1
    DoPaging()
  End Sub
  Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
    ' Next has no upper bound here; DoPaging clamps only what it displays.
    Session("PageNumber") = Session("PageNumber") + 1
    DoPaging()
  End Sub
  Protected Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click
    Session("PageNumber") = Session("TotalPages")
    DoPaging()
  End Sub
  Protected Sub btnPageSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPageSize.Click
    Session("PageNumber") = 1
    btnFirst_Click(sender, e)
  End Sub
  Public Sub DoPaging()

    ' The clamp below uses TotalPages from the previous build and affects only the label and
    ' buttons; CreateGrid reads Session("PageNumber") itself.
    Dim page_number As Integer = Session("PageNumber")
    Dim total_pages As Integer = Session("TotalPages")
    If page_number >= total_pages Then page_number = total_pages
    If page_number <= 0 Then page_number = 1

    ' Display the information.
    CreateGrid()
    total_pages = Session("TotalPages")
    Dim total_rows As Integer = Session("TotalRecords")
    Dim page_size As Integer = Session("PageSize")
    '' Display the results.
    Dim start_row As Integer = page_size * (page_number - 1) + 1
    ' A page beyond the data would start past the record count, so 0 is shown instead.
    If start_row > total_rows Then start_row = 0
    lblPage.Text = "Displaying " & start_row & " to " & Math.Max(start_row - 1 + Dg_Devices.Rows.Count, 0) & " of " & total_rows & " records"
    ' Update the buttons.
    btnFirst.Enabled = True
    btnPrev.Enabled = True
    btnNext.Enabled = True
    btnLast.Enabled = True
    ' With a single page both checks hold and all four buttons are disabled.
    If page_number = 1 Then
      btnFirst.Enabled = False
      btnPrev.Enabled = False

    End If
    If page_number = total_pages Then
      btnNext.Enabled = False
      btnLast.Enabled = False

    End If
  End Sub

#End Region

#Region "Operations"
  Public Sub CreateGrid()
    Dim objDevice As New DeviceManagement()
    Dim DeviceDS As New DataSet
    Dim Device_Name As String = txtDeviceName.Text.Replace("'", "").Replace("#", "@123456")
    Dim location As String = ""
    Dim page_number As Integer = Session("PageNumber")
    Dim total_pages As Integer = 0
    Dim Err As Exception
    If HttpContext.Current.Session("Location") IsNot Nothing Then
      Try
        location = HttpContext.Current.Session("Location")
      Catch Err
        location = ""
      End Try
    End If


    ' Non-numeric text makes the conversion throw; that case and zero both fall back to 100 rows
    ' per page.
    Dim pagesize As Integer
    Try
      pagesize = txtPageSize.Text
    Catch Err
      pagesize = 100
    End Try
    If pagesize = 0 Then pagesize = 100
    Session("PageSize") = pagesize
    objDevice.GetDeviceListWithPaging(DeviceDS, Device_Name, location, pagesize, page_number, total_pages)

    ' The grid is bound even with no matching records, so it shows no rows.
    Dg_Devices.DataSource = DeviceDS
    '' Say data has been bound
    Dg_Devices.DataBind()
    ' The value left in total_pages after the call is used as the record count, not a page count.
    Session("TotalRecords") = total_pages
    ' Rounds up: 250 records at 100 per page gives 2, then 3 since 250 > 200; 200 records give
    ' exactly 2, and 0 give 0.
    Dim pagecount As Integer = total_pages \ pagesize

    If total_pages > (pagecount * pagesize) Then pagecount += 1
    Session("TotalPages") = pagecount


  End Sub
  Public Sub LoadDropDownList()
    Dim objDevice As New DeviceManagement()
    Dim LocationDS As New DataSet()
    objDevice.GetLocation(LocationDS)

    drpLocation.DataTextField = "LOCATION"
    drpLocation.DataValueField = "LOCATION"

    Dim dtrnew As DataRow
    dtrnew = LocationDS.Tables(0).NewRow()
    dtrnew = LocationDS.Tables(0).NewRow
    dtrnew("LOCATION") = ""
    dtrnew("LOCATION") = ""
    LocationDS.Tables(0).Rows.InsertAt(dtrnew, 0)

     drpLocation.DataSource = LocationDS.Tables(0)
    '' Say data has been bound
    drpLocation.DataBind()

    ' Row 0 is now the blank row just inserted, so the session location set here is that blank
    ' value.
    If LocationDS.Tables(0).Rows.Count > 0 Then
        HttpContext.Current.Session("Location") = LocationDS.Tables(0).Rows(0)("LOCATION")
    Else
        HttpContext.Current.Session.Remove("Location")
    End If
  End Sub

  Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
    If drpOperationType.Text = "--Select--" Then
      ltlMessage.Text = "Please select operation type."

    Else

      If Dg_Devices.SelectedRecords Is Nothing Then
        ltlMessage.Text = "Please select atleast one device"
      Else

        Dim DeviceWCount As Integer = lblOpId.Text

        Dim Devicelist As New List(Of Integer)

        ' Each selected record is a Hashtable keyed by column; the DeviceId text is converted to
        ' Integer when added, so a non-numeric id throws.
        For Each row As Hashtable In Dg_Devices.SelectedRecords
          Devicelist.Add(row("DeviceId").ToString)
        Next

        Dim OperationType As String = drpOperationType.SelectedValue

        HttpContext.Current.Session("DeviceIdList") = Devicelist
        HttpContext.Current.Session("OperationType") = OperationType
        'InvokeEnrolUser allows a single device only; other operations accept multiple devices.

        If OperationType = "AddUser" OrElse OperationType = "UpdateUser" OrElse OperationType = "DeleteUser" Then
          ' User operations go to employee selection first; every other operation goes straight to
          ' the save page.
          Response.Redirect("~/AddEdit/SelectEmployees.aspx")
        ElseIf OperationType = "InvokeEnrolUser" Then
          If Devicelist.Count > 1 Then
                ltlMessage.Text = "Please select single  device to invoke user detail"
                ' Returning without a redirect keeps the user here with the message shown.
                Return

          End If
                Response.Redirect("~/AddEdit/SaveDeviceOperations.aspx")
        Else
          Response.Redirect("~/AddEdit/SaveDeviceOperations.aspx")
        End If
      End If
    End If
  End Sub

  Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
    Response.Redirect("~/DeviceOperations.aspx")
  End Sub
#End Region
End Class
