<%@ Page Language="VB" AutoEventWireup="false" Inherits="RedirectToDefault" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Login</title></head>
<body>
<form id="form1" runat="server"></form>
<script type="text/javascript">window.top.location = 'Default.aspx';</script>
</body>
</html>
