<%@ Page Language="VB" AutoEventWireup="false" Inherits="NoPermission" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>No Permission</title></head>
<body><p>You don't have permission to access this page.</p></body>
</html>
