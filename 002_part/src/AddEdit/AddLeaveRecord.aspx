<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddLeaveRecord" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<script type="text/javascript">function assignEventsToCheckboxes() {}</script>
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Add Leave Record" /></oem:EasyMenu>
From <asp:TextBox ID="txtFromDate" runat="server" /><obout2:Calendar ID="calfromDate" runat="server" TextBoxId="txtFromDate" /> To <asp:TextBox ID="txtToDate" runat="server" /><obout2:Calendar ID="calToDate" runat="server" TextBoxId="txtToDate" /><br />
Leave Type <asp:DropDownList ID="drpLeaveType" runat="server" /> Value <asp:DropDownList ID="drpValue" runat="server"><asp:ListItem>Full Day</asp:ListItem><asp:ListItem>1/2 Day</asp:ListItem><asp:ListItem>1/4 Day</asp:ListItem><asp:ListItem>3/4 day</asp:ListItem></asp:DropDownList><br />
Status <asp:DropDownList ID="drpLeaveStatus" runat="server"><asp:ListItem>Applied</asp:ListItem><asp:ListItem>Approved</asp:ListItem><asp:ListItem>Rejected</asp:ListItem></asp:DropDownList> Approved Date <asp:TextBox ID="txtApprovedDate" runat="server" /><obout2:Calendar ID="calApprovedDate" runat="server" TextBoxId="txtApprovedDate" />
Approved By <asp:TextBox ID="txtApprovedBy" runat="server" /> Reason <asp:TextBox ID="txtReason" runat="server" /> Remark <asp:TextBox ID="txtRemark" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" /> <asp:Literal ID="ltlMessage" runat="server" /><asp:Literal ID="Literal1" runat="server" />
<p><asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" /> <asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" />
<asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" /> <asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" />
<asp:Label ID="Label7" runat="server" Text="Status" /> <asp:DropDownList ID="drpStatus" runat="server"><asp:ListItem>All</asp:ListItem><asp:ListItem>Active</asp:ListItem><asp:ListItem>Inactive</asp:ListItem></asp:DropDownList> <asp:Button ID="btnGo" runat="server" Text="Go" /></p>
<asp:Literal ID="Literal2" runat="server" />
<obout:Grid ID="Dg_Employees" runat="server" AllowSelection="true" AllowPaging="false">
<Columns><obout:Column DataField="EmployeeId" HeaderText="Employee Id" /><obout:Column DataField="EmployeeName" HeaderText="Name" /><obout:Column DataField="CompanyName" HeaderText="Company" /><obout:Column DataField="DepartmentName" HeaderText="Department" /></Columns>
</obout:Grid>
<asp:Literal ID="Literal3" runat="server" />
<asp:Button ID="btnFirst" runat="server" Text="First" /> <asp:Button ID="btnPrev" runat="server" Text="Prev" /> <asp:Button ID="btnNext" runat="server" Text="Next" /> <asp:Button ID="btnLast" runat="server" Text="Last" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" /> <asp:Literal ID="lblPage" runat="server" />
</asp:Content>
