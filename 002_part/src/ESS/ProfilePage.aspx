<%@ Page Language="VB" AutoEventWireup="false" Inherits="ProfilePage" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Profile</title></head>
<body>
<form id="form1" runat="server">
<h3><asp:Label ID="lblHeader" runat="server" /></h3>
<table id="tblAllempfilter" runat="server">
<tr><td>Employment Type</td><td><asp:DropDownList ID="drpEmploymentType" runat="server" /></td>
<td>Employee Id</td><td><asp:TextBox ID="txtEmployeeId" runat="server" /></td>
<td>Name</td><td><asp:TextBox ID="txtEmpName" runat="server" /></td>
<td><asp:Button ID="btnGo" runat="server" Text="Go" /></td></tr>
</table>
<table id="tblMyProfile" runat="server">
<tr><td colspan="2"><b><asp:Label ID="lblEmpName" runat="server" /></b></td>
<td rowspan="4"><asp:Image ID="EmployeePic" runat="server" Width="120" Height="140" /><br />
<asp:FileUpload ID="fileUploadImg" runat="server" /><asp:Button ID="btnLoad" runat="server" Text="Load" /></td></tr>
<tr><td>Employee Id</td><td><asp:TextBox ID="txtEmpId" runat="server" ReadOnly="true" /><asp:HiddenField ID="hdntxtId" runat="server" /></td></tr>
<tr><td>Date of Birth</td><td><asp:TextBox ID="txtDOB" runat="server" /><obout2:Calendar ID="calDOB" runat="server" TextBoxId="txtDOB" DateFormat="MM-dd-yyyy" /></td></tr>
<tr><td>Gender</td><td><asp:DropDownList ID="drpGender" runat="server">
  <asp:ListItem Value="M">Male</asp:ListItem><asp:ListItem Value="F">Female</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>Blood Group</td><td><asp:TextBox ID="txtBG" runat="server" /></td></tr>
<tr><td>Father Name</td><td><asp:TextBox ID="txtFatherName" runat="server" /></td></tr>
<tr><td>Mother Name</td><td><asp:TextBox ID="txtMotherName" runat="server" /></td></tr>
<tr><td>Spouse Name</td><td><asp:TextBox ID="txtSpouseName" runat="server" /></td></tr>
<tr><td>Employment Type</td><td><asp:TextBox ID="txtEmploymentType" runat="server" ReadOnly="true" /></td></tr>
<tr><td>Date of Joining</td><td><asp:TextBox ID="txtDOJ" runat="server" ReadOnly="true" /></td></tr>
<tr><td>Department</td><td><asp:TextBox ID="txtDept" runat="server" ReadOnly="true" /></td></tr>
<tr><td>Designation</td><td><asp:TextBox ID="txtDesignation" runat="server" ReadOnly="true" /></td></tr>
<tr><td>Contact Number</td><td><asp:TextBox ID="txtContactNumber" runat="server" /></td></tr>
<tr><td>Alternate Contact Number</td><td><asp:TextBox ID="txtAltCNumber" runat="server" /></td></tr>
<tr><td>Emergency Contact</td><td><asp:TextBox ID="txtEmrCNumber" runat="server" /></td></tr>
<tr><td>Official EMail</td><td><asp:TextBox ID="txtEmail" runat="server" /></td></tr>
<tr><td>Personal EMail</td><td><asp:TextBox ID="txtPEmail" runat="server" /></td></tr>
<tr><td>Permanent Address</td><td><asp:TextBox ID="txtPermanentAddress" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td>Present Address</td><td><asp:TextBox ID="txtPersentAddress" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td></td><td><asp:Button ID="btnupdate" runat="server" Text="Update" /></td></tr>
</table>
<table id="tblAllProfile" runat="server"><tr><td>
<asp:GridView ID="grv_EmpList" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20">
<Columns>
  <asp:BoundField DataField="EmployeeId" HeaderText="Employee Id" />
  <asp:BoundField DataField="EmployeeName" HeaderText="Name" />
  <asp:BoundField DataField="Id" HeaderText="Id" />
  <asp:BoundField DataField="DepartmentName" HeaderText="Department" />
  <asp:BoundField DataField="Designation" HeaderText="Designation" />
  <asp:BoundField DataField="EmploymentType" HeaderText="Employment Type" />
  <asp:BoundField DataField="EMail" HeaderText="EMail" />
  <asp:BoundField DataField="ContactNumber" HeaderText="Contact Number" />
</Columns>
</asp:GridView></td></tr></table>
</form>
</body>
</html>
