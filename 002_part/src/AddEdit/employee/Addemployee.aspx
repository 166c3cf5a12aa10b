<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEmployee" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Add Employee" /></oem:EasyMenu>
<table>
<tr><td>Employee Id</td><td><asp:TextBox ID="txtEmployeeId" runat="server" /></td></tr>
<tr><td>Name</td><td><asp:TextBox ID="txtEmployeeName" runat="server" /></td></tr>
<tr><td>Company</td><td><asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Department</td><td><asp:DropDownList ID="drpDepartment" runat="server" /></td></tr>
<tr><td>Designation</td><td><asp:DropDownList ID="drpDesignation" runat="server" /></td></tr>
<tr><td>Employment Type</td><td><asp:DropDownList ID="drpEmployment" runat="server" /></td></tr>
<tr><td>Date of Joining</td><td><asp:TextBox ID="txtDOJ" runat="server" /><obout2:Calendar ID="calDOJ" runat="server" TextBoxId="txtDOJ" /></td></tr>
<tr><td>Date of Confirmation</td><td><asp:TextBox ID="txtDOC" runat="server" /><obout2:Calendar ID="calDOC" runat="server" TextBoxId="txtDOC" /></td></tr>
<tr><td>Sex</td><td><asp:RadioButton ID="rdBtnMale" runat="server" GroupName="Sex" Text="Male" Checked="true" /> <asp:RadioButton ID="rdBtnFemale" runat="server" GroupName="Sex" Text="Female" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Save" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
