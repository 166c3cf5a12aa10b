<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="Holidays" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:Label ID="Label1" runat="server" Text="Year" /> <asp:DropDownList ID="drpYear" runat="server" AutoPostBack="true" />
<asp:Label ID="Label2" runat="server" Text="Holiday Group" /> <asp:DropDownList ID="drpHolidayGroup" runat="server" AutoPostBack="true" />
<asp:Literal ID="ltlMessage" runat="server" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="Holiday" HeaderText="Holiday" />
<obout:Column DataField="HolidayDate" HeaderText="Date" TemplateId="tplDate" />
<obout:Column DataField="HolidayGroupName" HeaderText="Holiday Group" />
<obout:Column DataField="HolidayId" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="HolidayId" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditHoliday.aspx?Code=<%# Container.Value %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditHoliday.aspx?Code=<%# Container.Value %>&Command=Delete'>Delete</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDate"><Template><%# Eval("HolidayDate", "{0:dd/MMM/yyyy}") %></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
