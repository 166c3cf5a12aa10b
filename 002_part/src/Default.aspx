<%@ Page Language="VB" AutoEventWireup="false" Inherits="_Default" %>
<%@ Register TagPrefix="owd" Namespace="OboutInc.Window" Assembly="Obout" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Login</title></head>
<body>
<form id="form1" runat="server">
<h2><asp:Literal ID="ltrHeader" runat="server" />Login</h2>
<table>
<tr><td>Login as</td><td><asp:DropDownList ID="drpLoginType" runat="server" AutoPostBack="true">
  <asp:ListItem Value="Admin">Admin</asp:ListItem>
  <asp:ListItem Value="Employee">Employee</asp:ListItem>
</asp:DropDownList></td></tr>
<tr><td>User Name</td><td><asp:TextBox ID="txtLogin" runat="server" /></td></tr>
<tr><td>Password</td><td><asp:TextBox ID="txtPassword" runat="server" TextMode="Password" /></td></tr>
<tr><td></td><td id="trLoginType" runat="server"><asp:RadioButtonList ID="rbtn" runat="server">
  <asp:ListItem Value="Normal User" Selected="True">Normal User</asp:ListItem>
  <asp:ListItem Value="Department Head">Department Head</asp:ListItem>
</asp:RadioButtonList></td></tr>
<tr><td></td><td><asp:Button ID="btnLogin" runat="server" Text="Login" /></td></tr>
</table>
<p><asp:Literal ID="ltlMessage" runat="server" /></p>
<owd:Dialog ID="wnd_UpdateLicesnseMessageWindow" runat="server" Visible="false">
  <p>Please Update your license key</p>
  <asp:Label ID="lbl_DelError" runat="server" />
  <asp:Button ID="Btn_LicenseYes" runat="server" Text="Yes" />
  <input type="button" value="No" onclick="this.parentNode.style.display='none';" />
</owd:Dialog>
</form>
</body>
</html>
