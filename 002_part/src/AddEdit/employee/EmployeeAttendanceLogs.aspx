<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_EmployeeAttendanceLogs" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register TagPrefix="uc" TagName="EmployeeMenu" Src="~/AddEdit/EmployeeMenu.ascx" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:EmployeeMenu ID="EmployeeMenu1" runat="server" />
<asp:Label ID="Label1" runat="server" Text="Status" /> <asp:DropDownList ID="drpAttStatus" runat="server">
<asp:ListItem Value="All" /><asp:ListItem Value="Present" /><asp:ListItem Value="Absent" /><asp:ListItem Value="Late Coming" />
<asp:ListItem Value="Early Going" /><asp:ListItem Value="On Leave" /><asp:ListItem Value="On Onduty" Text="On Duty" /></asp:DropDownList>
<asp:Label ID="Label5" runat="server" Text="Month" /> <asp:DropDownList ID="drpMonth" runat="server" />
<asp:Label ID="Label6" runat="server" Text="Year" /> <asp:DropDownList ID="drpYear" runat="server" />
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
</asp:Content>
