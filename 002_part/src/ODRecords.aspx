<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ODRecords" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" /> <asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" />
<asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" /> <asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" /><br />
<asp:Label ID="Label5" runat="server" Text="Month" /> <asp:DropDownList ID="drpMonth" runat="server" /> <asp:Label ID="Label6" runat="server" Text="Year" /> <asp:DropDownList ID="drpYear" runat="server" />
<asp:Label ID="Label8" runat="server" Text="Status" /> <asp:DropDownList ID="drpOnDutyStatus" runat="server"><asp:ListItem>All</asp:ListItem><asp:ListItem>Applied</asp:ListItem><asp:ListItem>Approved</asp:ListItem><asp:ListItem>Rejected</asp:ListItem></asp:DropDownList>
<asp:Button ID="btnGo" runat="server" Text="Go" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="EmployeeId" HeaderText="Employee Id" /><obout:Column DataField="EmployeeName" HeaderText="Name" />
<obout:Column DataField="FromDate" HeaderText="From" TemplateId="tplDate" /><obout:Column DataField="ToDate" HeaderText="To" TemplateId="tplDate" />
<obout:Column DataField="InTime" HeaderText="In" TemplateId="tplTime" /><obout:Column DataField="OutTime" HeaderText="Out" TemplateId="tplTime" /><obout:Column DataField="Duration" HeaderText="Minutes" />
<obout:Column DataField="Status" HeaderText="Status" /><obout:Column DataField="ApprovedBy" HeaderText="Approved By" /><obout:Column DataField="ApprovedDate" HeaderText="Approved Date" TemplateId="tplDate" />
<obout:Column DataField="Id" HeaderText="" TemplateId="tplEditBtn" /><obout:Column DataField="Id" HeaderText="" TemplateId="tplDeleteBtn" /><obout:Column DataField="Id" HeaderText="" TemplateId="tplApprove" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditODRecord.aspx?Code=<%# Container.Value %>'><%# Session("ODEdit") %></a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditODRecord.aspx?Code=<%# Container.Value %>&amp;Command=Delete'><%# Session("ODDelete") %></a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplApprove"><Template><a href='AddEdit/ODApproveReject.aspx?Code=<%# Container.Value %>'><%# If(Session("ODEdit") = "", "", "Approve/Reject") %></a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDate"><Template><%# If(Container.Value = "", "", CDate(Container.Value).ToString("yyyy-MM-dd")) %></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplTime"><Template><%# CDate(Container.Value).ToString("HH:mm") %></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
<asp:Button ID="btnFirst" runat="server" Text="First" /> <asp:Button ID="btnPrev" runat="server" Text="Prev" /> <asp:Button ID="btnNext" runat="server" Text="Next" /> <asp:Button ID="btnLast" runat="server" Text="Last" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" />
<asp:Literal ID="lblPage" runat="server" />
</asp:Content>
