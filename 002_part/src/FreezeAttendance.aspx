<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="FreezeAttendance" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="FreezeYear" HeaderText="Year" />
<obout:Column DataField="FreezeMonth" HeaderText="Month" />
<obout:Column DataField="FreezeDay" HeaderText="Frozen up to day" />
<obout:Column DataField="FreezeMonthId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="FreezeMonthId" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditfreezeattendance.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditfreezeattendance.aspx?Code=<%# Container.Value %>&Command=Delete'>Delete</a></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
