<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="GenerateReport" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Generate Report" /></oem:EasyMenu>
<table>
<tr><td>Report</td><td><asp:DropDownList ID="cmbReportType" runat="server" /></td></tr>
<tr><td>Company</td><td><asp:DropDownList ID="drpCompany" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Departments</td><td><asp:ListBox ID="lstDepartments" runat="server" SelectionMode="Multiple" Rows="8" /><br />
<asp:LinkButton ID="lnkSelectAll" runat="server" Text="Select All" /> <asp:LinkButton ID="lnkDeselctAll" runat="server" Text="Deselect All" /></td></tr>
<tr id="trFromDate" runat="server"><td>From Date</td><td><asp:TextBox ID="DTFromDate" runat="server" /><obout2:Calendar ID="calFromDate" runat="server" TextBoxId="DTFromDate" DateFormat="dd/MMM/yyyy" /></td></tr>
<tr id="trToDate" runat="server"><td>To Date</td><td><asp:TextBox ID="DTToDate" runat="server" /><obout2:Calendar ID="CalToDate" runat="server" TextBoxId="DTToDate" DateFormat="dd/MMM/yyyy" /></td></tr>
<tr id="trAttDate" runat="server"><td>Date and Time</td><td><asp:TextBox ID="txtAttDate" runat="server" /><obout2:Calendar ID="Calendar1" runat="server" TextBoxId="txtAttDate" DateFormat="dd/MMM/yyyy" />
<asp:DropDownList ID="drpTimeHr" runat="server" />:<asp:DropDownList ID="drpTimeMin" runat="server" /></td></tr>
<tr id="trAttInterval" runat="server"><td>Interval (minutes before)</td><td><asp:TextBox ID="txtInterval" runat="server" Text="30" />
<asp:DropDownList ID="cmbStatus" runat="server"><asp:ListItem>All</asp:ListItem><asp:ListItem>Punched</asp:ListItem><asp:ListItem>Not Punched</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>Employee Id</td><td><asp:TextBox ID="txtEmployeeId" runat="server" /> <asp:CheckBox ID="chkEmployeeIdExact" runat="server" Text="Exact" /></td></tr>
<tr><td>Employee Name</td><td><asp:TextBox ID="txtEmployeeName" runat="server" /> <asp:CheckBox ID="chkEmployeeNameExact" runat="server" Text="Exact" /></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkRecalculate" runat="server" Text="Recalculate attendance" /></td></tr>
<tr><td>Format</td><td><asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal"><asp:ListItem Value="HTML" Selected="True">HTML</asp:ListItem><asp:ListItem Value="CSV">CSV</asp:ListItem></asp:RadioButtonList></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Generate" />
</asp:Content>
