<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_EmployeeLeaveSummary" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Src="~/AddEdit/EmployeeMenu.ascx" TagName="EmployeeMenu" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:EmployeeMenu ID="EmployeeMenu1" runat="server" />
<asp:Label ID="Label" runat="server" Text="Year" /> <asp:DropDownList ID="drpYear" runat="server" /> <asp:Button ID="btnGo" runat="server" Text="Go" />
Leave summary of <asp:Label ID="lblCurrentYear" runat="server" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false" AllowEdit="true">
<Columns>
<obout:Column DataField="LeaveTypeId" HeaderText="Id" ReadOnly="true" /><obout:Column DataField="LeaveTypeCode" HeaderText="Code" ReadOnly="true" /><obout:Column DataField="LeaveType" HeaderText="Leave Type" ReadOnly="true" />
<obout:Column DataField="LeavesAllocated" HeaderText="Allocated" /><obout:Column DataField="LeavesTaken" HeaderText="Taken" ReadOnly="true" /><obout:Column DataField="Balance" HeaderText="Balance" ReadOnly="true" />
</Columns>
</obout:Grid>
</asp:Content>
