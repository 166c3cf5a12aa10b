<%@ Page Language="VB" AutoEventWireup="false" Inherits="HolidayPage" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Holidays</title></head>
<body>
<form id="form1" runat="server">
<h3><asp:Label ID="lblHeader" runat="server" /></h3>
<table><tr><td id="tdempid" runat="server">Year <asp:DropDownList ID="drpYears" runat="server" /> <asp:Button ID="btnGo" runat="server" Text="Go" OnClick="btnGo_Click" /></td>
<td id="td1" runat="server"><asp:LinkButton ID="OtherHolidays" runat="server" Text="Other Holidays" /></td></tr></table>
<asp:GridView ID="grvList" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20" EmptyDataText="No Records Found" OnPageIndexChanging="grvList_PageIndexChanging">
<Columns>
  <asp:BoundField DataField="HolidayDate" HeaderText="Date" />
  <asp:BoundField DataField="HolidayDay" HeaderText="Day" />
  <asp:BoundField DataField="Holiday" HeaderText="Holiday" />
  <asp:BoundField DataField="HolidayGroupName" HeaderText="Holiday Group" />
</Columns>
</asp:GridView>
</form>
</body>
</html>
