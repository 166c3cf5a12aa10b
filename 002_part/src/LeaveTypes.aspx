<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="LeaveTypes" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="LeaveTypeCode" HeaderText="Code" />
<obout:Column DataField="LeaveType" HeaderText="Leave Type" />
<obout:Column DataField="YearlyLimit" HeaderText="Yearly Limit" />
<obout:Column DataField="CarryForwardLimit" HeaderText="Carry Forward Limit" />
<obout:Column DataField="LeaveTypeId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="LeaveTypeId" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditLeaveType.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditLeaveType.aspx?Code=<%# Container.Value %>&Command=Delete'>Delete</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
