<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="CalculateAttendance" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Calculate Attendance" /></oem:EasyMenu>
<table>
<tr><td>Company</td><td><asp:DropDownList ID="drpCompany" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Departments</td><td><asp:ListBox ID="lstDepartments" runat="server" SelectionMode="Multiple" Rows="8" /><br />
<asp:LinkButton ID="lnkSelectAll" runat="server" Text="Select All" /> <asp:LinkButton ID="lnkDeselctAll" runat="server" Text="Deselect All" /></td></tr>
<tr><td>From Date</td><td><asp:TextBox ID="txtFromDate" runat="server" /><obout2:Calendar ID="calFromDate" runat="server" TextBoxId="txtFromDate" DateFormat="yyyy-MM-dd" /></td></tr>
<tr><td>To Date</td><td><asp:TextBox ID="txtToDate" runat="server" /><obout2:Calendar ID="calToDate" runat="server" TextBoxId="txtToDate" DateFormat="yyyy-MM-dd" /></td></tr>
<tr><td>Employee Id</td><td><asp:TextBox ID="txtEmployeeId" runat="server" /> <asp:CheckBox ID="chkEmployeeIdExact" runat="server" Text="Exact" /></td></tr>
<tr><td>Employee Name</td><td><asp:TextBox ID="txtEmployeeName" runat="server" /> <asp:CheckBox ID="chkEmployeeNameExact" runat="server" Text="Exact" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Calculate" />
</asp:Content>
