<%@ Page Language="VB" AutoEventWireup="false" Inherits="Home" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Home</title></head>
<body>
<form id="form1" runat="server">
<h2>Welcome</h2>
<asp:Literal ID="ltlLogOff" runat="server" Text="You are not logged in. <a href='Default.aspx' target='_top'>Login</a>" />
<asp:ImageMap ID="ImageMap1" runat="server" Visible="false" />
</form>
</body>
</html>
