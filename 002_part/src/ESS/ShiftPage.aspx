<%@ Page Language="VB" AutoEventWireup="false" Inherits="ShiftPage" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Shifts</title></head>
<body>
<form id="form1" runat="server">
<h3><asp:Label ID="lblHeader" runat="server" /></h3>
Year <asp:DropDownList ID="drpYears" runat="server" />
Month <asp:DropDownList ID="drpMonth" runat="server">
  <asp:ListItem Value="1">January</asp:ListItem><asp:ListItem Value="2">February</asp:ListItem><asp:ListItem Value="3">March</asp:ListItem>
  <asp:ListItem Value="4">April</asp:ListItem><asp:ListItem Value="5">May</asp:ListItem><asp:ListItem Value="6">June</asp:ListItem>
  <asp:ListItem Value="7">July</asp:ListItem><asp:ListItem Value="8">August</asp:ListItem><asp:ListItem Value="9">September</asp:ListItem>
  <asp:ListItem Value="10">October</asp:ListItem><asp:ListItem Value="11">November</asp:ListItem><asp:ListItem Value="12">December</asp:ListItem>
</asp:DropDownList>
<asp:Button ID="btnGo" runat="server" Text="Go" OnClick="btnGo_Click" />
<iframe id="shiftIframe" runat="server" width="100%" height="600" frameborder="0"></iframe>
</form>
</body>
</html>
