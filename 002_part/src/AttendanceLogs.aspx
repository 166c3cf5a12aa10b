<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AttendanceLogs" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" />
<asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" />
<asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" />
<asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" /><br />
<asp:Label ID="Label5" runat="server" Text="Month" /> <asp:DropDownList ID="drpMonth" runat="server" />
<asp:Label ID="Label6" runat="server" Text="Year" /> <asp:DropDownList ID="drpYear" runat="server" />
<asp:Label ID="Label8" runat="server" Text="Status" /> <asp:DropDownList ID="drpAttStatus" runat="server">
<asp:ListItem Value="All" /><asp:ListItem Value="Present" /><asp:ListItem Value="Absent" /><asp:ListItem Value="Late Coming" />
<asp:ListItem Value="Early Going" /><asp:ListItem Value="On Leave" /><asp:ListItem Value="On Onduty" Text="On Duty" /></asp:DropDownList>
<asp:Button ID="btnGo" runat="server" Text="Go" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="AttendanceDate" HeaderText="Date" />
<obout:Column DataField="EmployeeId" HeaderText="" Visible="false" />
<obout:Column DataField="EmployeeCode" HeaderText="Employee Id" />
<obout:Column DataField="EmployeeName" HeaderText="Name" />
<obout:Column DataField="ShiftCode" HeaderText="Shift" />
<obout:Column DataField="InTime" HeaderText="In" />
<obout:Column DataField="OutTime" HeaderText="Out" />
<obout:Column DataField="LateComing" HeaderText="Late" />
<obout:Column DataField="EarlyGoing" HeaderText="Early" />
<obout:Column DataField="LeaveDuration" HeaderText="Leave" />
<obout:Column DataField="LeaveDetails" HeaderText="Leave Details" />
<obout:Column DataField="OnDuty" HeaderText="On Duty" />
<obout:Column DataField="WorkDuration" HeaderText="Work" />
<obout:Column DataField="OverStay" HeaderText="Over Stay" />
<obout:Column DataField="BreakHrs" HeaderText="Break" />
<obout:Column DataField="Status" HeaderText="Status" />
</Columns>
</obout:Grid>
<asp:Button ID="btnFirst" runat="server" Text="|&lt;" /> <asp:Button ID="btnPrev" runat="server" Text="&lt;" />
<asp:Button ID="btnNext" runat="server" Text="&gt;" /> <asp:Button ID="btnLast" runat="server" Text="&gt;|" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" />
<asp:Literal ID="lblPage" runat="server" />
</asp:Content>
