' Reacts when the department dropdown on the master page changes, for a session with an EmpID. The
' handler tells the client to load the stored URL (or Welcome.aspx) through ChangeMainIframe and
' stores the chosen department in Session. Without an EmpID, it sends the parent window to
' ../Default.aspx.
Imports System.CodeDom
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Serialization
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class HomePage
    Inherits System.Web.UI.Page


    Dim drp As DropDownList

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Session("EmpID") Is Nothing Then
            If IsPostBack = True Then
                drp = CType(Master.FindControl("drpDept"), DropDownList)
                ' The handler is attached on every postback, and it reads the drp field assigned
                ' just above.
                AddHandler drp.SelectedIndexChanged, AddressOf Me.drpDept_SelectedIndexChanged

            End If
        Else

            ClientScript.RegisterStartupScript(Me.GetType(), "Load", "<script type='text/javascript'>" & _
                  "window.parent.location.href = '../Default.aspx'; </script>")
        End If
    End Sub


    Sub drpDept_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim hdn1 As HiddenField = CType(Master.FindControl("hdnurl"), HiddenField)
        Dim v As String = hdn1.Value
        ' An empty hidden value falls back to Welcome.aspx.
        If v = "" Then
            v = "Welcome.aspx"
        End If
        ClientScript.RegisterStartupScript(GetType(Page), "alert", Convert.ToString("ChangeMainIframe('") & HttpUtility.JavaScriptStringEncode(v) & "');", True)

        Session("searchdeptId") = drp.SelectedValue
    End Sub

End Class
