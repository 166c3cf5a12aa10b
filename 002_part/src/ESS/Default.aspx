<%@ Page Language="VB" AutoEventWireup="false" Inherits="_Default1" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>ESS Login</title></head>
<body>
<form id="form1" runat="server">
<h2>Employee Login</h2>
<table>
<tr><td>User Name</td><td><asp:TextBox ID="txt_UserName" runat="server" /></td></tr>
<tr><td>Password</td><td><asp:TextBox ID="txt_Password" runat="server" TextMode="Password" /></td></tr>
<tr><td></td><td><asp:RadioButtonList ID="rbtn" runat="server">
  <asp:ListItem Value="Normal User" Selected="True">Normal User</asp:ListItem>
  <asp:ListItem Value="Department Head">Department Head</asp:ListItem>
</asp:RadioButtonList></td></tr>
<tr><td></td><td><asp:Button ID="btnLogin" runat="server" Text="Login" /></td></tr>
</table>
<asp:Label ID="lblErr" runat="server" />
</form>
</body>
</html>
