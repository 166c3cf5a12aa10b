<%@ Page Language="VB" AutoEventWireup="false" Inherits="AddEdit_Home" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Home</title></head>
<body><form id="form1" runat="server"></form></body>
</html>
