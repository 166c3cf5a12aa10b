<%@ Page Language="VB" AutoEventWireup="false" Inherits="Delete_DeleteCompany" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Delete Company</title></head>
<body><form id="form1" runat="server"></form></body>
</html>
