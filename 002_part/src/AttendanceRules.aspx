<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AttendanceRules" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="AttendanceRule" HeaderText="Attendance Rule" />
<obout:Column DataField="AttendanceFormula" HeaderText="Formula" />
<obout:Column DataField="LateComingGraceTime" HeaderText="Late Grace" />
<obout:Column DataField="EarlyGoingGraceTime" HeaderText="Early Grace" />
<obout:Column DataField="AttendanceRuleId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="AttendanceRuleId" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditAttendanceRule.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditAttendanceRule.aspx?Code=<%# Container.Value %>&Command=Delete'>Delete</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
