<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_EditEmployee" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<%@ Register Src="~/AddEdit/EmployeeMenu.ascx" TagName="EmployeeMenu" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:EmployeeMenu ID="EmployeeMenu1" runat="server" />
<table>
<tr><td>Picture</td><td><asp:Image ID="EmployeePic" runat="server" Width="120" Height="140" /> <asp:FileUpload ID="fileUploadImg" runat="server" /> <asp:Button ID="btnLoad" runat="server" Text="Load" /></td></tr>
<tr><td>Employee Id</td><td><asp:TextBox ID="txtEmployeeId" runat="server" /></td></tr>
<tr><td>Name</td><td><asp:TextBox ID="txtEmployeeName" runat="server" /></td></tr>
<tr><td>Sex</td><td><asp:RadioButton ID="rdBtnMale" runat="server" GroupName="Sex" Text="Male" /> <asp:RadioButton ID="rdBtnFemale" runat="server" GroupName="Sex" Text="Female" /></td></tr>
<tr><td>Blood Group</td><td><asp:TextBox ID="txtBloodGroup" runat="server" /></td></tr>
<tr><td>Company</td><td><asp:DropDownList ID="drpCompany" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Department</td><td><asp:DropDownList ID="drpDepartment" runat="server" /></td></tr>
<tr><td>Status</td><td><asp:DropDownList ID="drpEmpStatus" runat="server"><asp:ListItem Value="Active" /><asp:ListItem Value="InActive" /></asp:DropDownList></td></tr>
<tr><td>Designation</td><td><asp:DropDownList ID="drpDesignation" runat="server" /></td></tr>
<tr><td>Employment Type</td><td><asp:DropDownList ID="drpEmpType" runat="server" /></td></tr>
<tr><td>Shift</td><td><asp:DropDownList ID="drpShift" runat="server" /></td></tr>
<tr><td>Shift Roster</td><td><asp:DropDownList ID="drpShiftRoster" runat="server" /></td></tr>
<tr><td>Attendance Rule</td><td><asp:DropDownList ID="drpAttendanceRule" runat="server" /></td></tr>
<tr><td>Optional Holiday Groups</td><td><asp:DropDownList ID="drpHolidayGroup1" runat="server" /> <asp:DropDownList ID="drpHolidayGroup2" runat="server" /></td></tr>
<tr><td>Date of Joining</td><td><asp:TextBox ID="txtDOJ" runat="server" /><obout2:Calendar ID="calDOJ" runat="server" TextBoxId="txtDOJ" /></td></tr>
<tr><td>Date of Confirmation</td><td><asp:TextBox ID="txtDOC" runat="server" /><obout2:Calendar ID="calDOC" runat="server" TextBoxId="txtDOC" /></td></tr>
<tr><td>Date of Resignation</td><td><asp:TextBox ID="txtDOR" runat="server" /><obout2:Calendar ID="calDOR" runat="server" TextBoxId="txtDOR" /></td></tr>
<tr><td>Official E-Mail</td><td><asp:TextBox ID="txtOfficialEmail" runat="server" /></td></tr>
<tr><td>Facility Code</td><td><asp:TextBox ID="txtFacilityCode" runat="server" /></td></tr>
<tr><td>Card Number</td><td><asp:TextBox ID="txtCardNo" runat="server" /></td></tr>
<tr><td>Access Password</td><td><asp:TextBox ID="txtAccessPwd" runat="server" /></td></tr>
<tr><td>Fingerprints / Faces</td><td><asp:Image ID="EmployeeFinger" runat="server" /> <asp:Label ID="lblFpCount" runat="server" /> <asp:Button ID="btnDeletFingerprint" runat="server" Text="Clear Fingerprints" />
 <asp:Label ID="lblFaceCount" runat="server" /> <asp:Button ID="btnDeleteFace" runat="server" Text="Clear Faces" /></td></tr>
</table>
<asp:Panel ID="pnlESS" runat="server">ESS Login <asp:TextBox ID="txtESSLoginId" runat="server" /> Password <asp:TextBox ID="txtESSPassword" runat="server" />
Role <asp:DropDownList ID="drpESSRole" runat="server"><asp:ListItem Value="Normal User" /><asp:ListItem Value="HR Executive" /></asp:DropDownList></asp:Panel>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Save" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
