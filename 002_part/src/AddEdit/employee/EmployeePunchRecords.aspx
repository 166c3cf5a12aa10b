<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_EmployeePunchRecords" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<%@ Register Src="~/AddEdit/EmployeeMenu.ascx" TagName="EmployeeMenu" TagPrefix="uc" %>
<script runat="server">
Function Back() As String
    Return "EmployeeId=" & Request.QueryString("EmployeeId") & "&EmpPunchFromDate=" & calFrom.SelectedDate.ToString("yyyy-MM-dd") & "&EmpPunchToDate=" & calTo.SelectedDate.ToString("yyyy-MM-dd") & "&EmpPunchLogType=" & drpLogType.SelectedValue
End Function
</script>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:EmployeeMenu ID="EmployeeMenu1" runat="server" />
<asp:Label ID="Label7" runat="server" Text="Log Type" /> <asp:DropDownList ID="drpLogType" runat="server"><asp:ListItem>All</asp:ListItem><asp:ListItem>Manual</asp:ListItem><asp:ListItem>Device</asp:ListItem></asp:DropDownList>
<asp:Label ID="Label5" runat="server" Text="From" /> <asp:TextBox ID="txtFrom" runat="server" /><obout2:Calendar ID="calFrom" runat="server" TextBoxId="txtFrom" />
<asp:Label ID="Label6" runat="server" Text="To" /> <asp:TextBox ID="txtTo" runat="server" /><obout2:Calendar ID="calTo" runat="server" TextBoxId="txtTo" />
<asp:Button ID="btnGo" runat="server" Text="Go" />
<a href='../AddEditPunchRecord.aspx?<%= Back() %>'>Add</a>
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="LogDate" HeaderText="Log Date" /><obout:Column DataField="FunctionCode" HeaderText="Function Code" /><obout:Column DataField="Devicename" HeaderText="Device" />
<obout:Column DataField="IsManual" HeaderText="Manual" TemplateId="tplManual" /><obout:Column DataField="DownloadDate" HeaderText="Download Date" />
<obout:Column DataField="Id" HeaderText="" TemplateId="tplEditBtn" /><obout:Column DataField="Id" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='../AddEditPunchRecord.aspx?Code=<%# Container.Value %>&amp;<%# Back() %>'>Edit</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='../AddEditPunchRecord.aspx?Code=<%# Container.Value %>&amp;Command=Delete&amp;<%# Back() %>'>Delete</a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplManual"><Template><%# If(Container.Value = "1", "Yes", "No") %></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
</asp:Content>
