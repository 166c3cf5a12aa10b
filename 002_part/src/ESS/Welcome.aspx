<%@ Page Language="VB" AutoEventWireup="false" Inherits="Welcome" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Welcome</title></head>
<body><form id="form1" runat="server"><h3>Welcome to Employee Self Service</h3></form></body>
</html>
