<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_EmployeeAuditLog" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Src="~/AddEdit/EmployeeMenu.ascx" TagName="EmployeeMenu" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:EmployeeMenu ID="EmployeeMenu1" runat="server" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns><obout:Column DataField="LogDate" HeaderText="Date" /><obout:Column DataField="UserName" HeaderText="By" /><obout:Column DataField="Action" HeaderText="Change" /></Columns>
</obout:Grid>
</asp:Content>
