<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditDepartmentHeads" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Department Heads" /></oem:EasyMenu>
<asp:Label ID="lblDepartmentName" runat="server" /> <asp:Label ID="lblDepartmentId" runat="server" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false" AllowDelete="true" OnDeleteCommand="DeleteRecord">
<Columns><obout:Column DataField="EmployeeCode" HeaderText="Employee Id" /><obout:Column DataField="EmployeeName" HeaderText="Name" /></Columns>
</obout:Grid>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add Heads" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
