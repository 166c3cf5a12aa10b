<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ShiftTypes" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="Shift" HeaderText="Shift" />
<obout:Column DataField="ShiftCode" HeaderText="Code" />
<obout:Column DataField="BeginTime" HeaderText="In Time" TemplateId="tplIn" />
<obout:Column DataField="EndTime" HeaderText="Out Time" TemplateId="tplOut" />
<obout:Column DataField="ShiftId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="ShiftId" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditShiftType.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditShiftType.aspx?Code=<%# Container.Value %>&Command=Delete'>Delete</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplIn"><Template><%# Eval("BeginTime", "{0:HH:mm}") %></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplOut"><Template><%# Eval("EndTime", "{0:HH:mm}") %></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
