<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddPunchRecord" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<script type="text/javascript">function assignEventsToCheckboxes() {}</script>
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Add Punch Record" /></oem:EasyMenu>
<asp:Label ID="lblLogId" runat="server" Visible="false" /><asp:Label ID="lblUserId" runat="server" Visible="false" />
Device <asp:DropDownList ID="drpDeviceName" runat="server" />
Log Date <asp:TextBox ID="txtLogDate" runat="server" /><obout2:Calendar ID="calLogeDate" runat="server" TextBoxId="txtLogDate" DateFormat="yyyy-MM-dd HH:mm" />
Function Code <asp:TextBox ID="txtCode" runat="server" />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
<p><asp:Literal ID="ltlMessage" runat="server" /></p>
<asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" />
<asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" />
<asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" />
<asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" />
<asp:Label ID="Label7" runat="server" Text="Status" /> <asp:DropDownList ID="drpStatus" runat="server"><asp:ListItem>All</asp:ListItem><asp:ListItem>Active</asp:ListItem><asp:ListItem>Inactive</asp:ListItem></asp:DropDownList>
<asp:Button ID="btnGo" runat="server" Text="Go" />
<obout:Grid ID="Dg_Employees" runat="server" AllowSelection="true" AllowPaging="false">
<Columns><obout:Column DataField="EmployeeId" HeaderText="Employee Id" /><obout:Column DataField="EmployeeName" HeaderText="Name" /><obout:Column DataField="CompanyName" HeaderText="Company" /><obout:Column DataField="DepartmentName" HeaderText="Department" /></Columns>
</obout:Grid>
<asp:Button ID="btnFirst" runat="server" Text="First" /> <asp:Button ID="btnPrev" runat="server" Text="Prev" /> <asp:Button ID="btnNext" runat="server" Text="Next" /> <asp:Button ID="btnLast" runat="server" Text="Last" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" />
<asp:Literal ID="lblPage" runat="server" />
</asp:Content>
