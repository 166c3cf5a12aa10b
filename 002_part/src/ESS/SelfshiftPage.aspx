<%@ Page Language="VB" AutoEventWireup="false" Inherits="SelfshiftPage" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>My Shifts</title></head>
<body>
<form id="form1" runat="server">
<asp:DataList ID="dlCalendar" runat="server" RepeatColumns="7" RepeatDirection="Horizontal" OnItemDataBound="dlCalendar_ItemDataBound">
<HeaderTemplate><asp:Label ID="lblLeft" runat="server" /> &nbsp; <b><asp:Label ID="lblMiddle" runat="server" /></b> &nbsp; <asp:Label ID="lblRight" runat="server" /></HeaderTemplate>
<ItemTemplate><%# Eval("Data") %></div></ItemTemplate>
</asp:DataList>
</form>
</body>
</html>
