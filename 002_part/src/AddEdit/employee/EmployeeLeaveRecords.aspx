<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_EmployeeLeaveRecords" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Src="~/AddEdit/EmployeeMenu.ascx" TagName="EmployeeMenu" TagPrefix="uc" %>
<script runat="server">
Function Back() As String
    Return "EmployeeId=" & Request.QueryString("EmployeeId") & "&EmpLeaveLeaveType=" & drpLeaveType.SelectedValue & "&EmpLeaveMonth=" & drpMonth.SelectedValue & "&EmpLeaveYear=" & drpYear.SelectedValue
End Function
</script>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:EmployeeMenu ID="EmployeeMenu1" runat="server" />
<asp:Label ID="Label3" runat="server" Text="Leave Type" /> <asp:DropDownList ID="drpLeaveType" runat="server" />
<asp:Label ID="Label1" runat="server" Text="Month" /> <asp:DropDownList ID="drpMonth" runat="server" />
<asp:Label ID="Label2" runat="server" Text="Year" /> <asp:DropDownList ID="drpYear" runat="server" />
<asp:Button ID="btnGo" runat="server" Text="Go" /> <a href='../AddEditLeaveRecord.aspx?<%= Back() %>'>Add</a>
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="FromDate" HeaderText="From" TemplateId="tplDate" /><obout:Column DataField="ToDate" HeaderText="To" TemplateId="tplDate" />
<obout:Column DataField="LeaveType" HeaderText="Leave Type" /><obout:Column DataField="Duration" HeaderText="Duration" /><obout:Column DataField="Status" HeaderText="Status" />
<obout:Column DataField="ApprovedBy" HeaderText="Approved By" /><obout:Column DataField="Id" HeaderText="" TemplateId="tplEditBtn" /><obout:Column DataField="Id" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='../AddEditLeaveRecord.aspx?Code=<%# Container.Value %>&amp;<%# Back() %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='../AddEditLeaveRecord.aspx?Code=<%# Container.Value %>&amp;Command=Delete&amp;<%# Back() %>'>Delete</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDate"><Template><%# CDate(Container.Value).ToString("yyyy-MM-dd") %></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
