<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_employee_EditEmployeePersonal" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<%@ Register Src="~/AddEdit/EmployeeMenu.ascx" TagName="EmployeeMenu" TagPrefix="uc" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<uc:EmployeeMenu ID="EmployeeMenu1" runat="server" />
<table>
<tr><td>Contact Number</td><td><asp:TextBox ID="txtContactNo" runat="server" /></td><td>Alternate Contact</td><td><asp:TextBox ID="txtAlternateContactNo" runat="server" /></td></tr>
<tr><td>Personal E-Mail</td><td><asp:TextBox ID="txtPersonalEmail" runat="server" /></td><td>Date of Birth</td><td><asp:TextBox ID="txtDOB" runat="server" /><obout2:Calendar ID="calDOB" runat="server" TextBoxId="txtDOB" /></td></tr>
<tr><td>Spouse</td><td><asp:TextBox ID="txtSpouseName" runat="server" /></td><td>Father</td><td><asp:TextBox ID="txtFatherName" runat="server" /></td></tr>
<tr><td>Mother</td><td><asp:TextBox ID="txtMotherName" runat="server" /></td><td>Male / Female Children</td><td><asp:TextBox ID="txtMaleChildCount" runat="server" Width="30" /> <asp:TextBox ID="txtFemaleChildCount" runat="server" Width="30" /></td></tr>
<tr><td>Present Address</td><td><asp:TextBox ID="txtPresentAddress" runat="server" TextMode="MultiLine" /></td><td>Permanent Address</td><td><asp:TextBox ID="txtPermanentAddress" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td>Emergency Contact</td><td><asp:TextBox ID="txtEmergencyContact" runat="server" /></td><td>Mode of Transport</td><td><asp:TextBox ID="txtModeOfTransport" runat="server" /></td></tr>
<tr><td>Health Insurance</td><td><asp:TextBox ID="txtHealthInsurance" runat="server" /></td><td>Passport</td><td><asp:TextBox ID="txtPassportDetails" runat="server" /></td></tr>
<tr><td>Food Preference</td><td><asp:TextBox ID="txtFoodPreference" runat="server" /></td><td>National ID</td><td><asp:TextBox ID="txtNationalId" runat="server" /></td></tr>
<tr><td>Income Tax</td><td><asp:TextBox ID="txtIncomeTax" runat="server" /></td><td>Bank Account</td><td><asp:TextBox ID="txtBankDetails" runat="server" /></td></tr>
<tr><td>Driving Licence</td><td><asp:TextBox ID="txtDrivingLicense" runat="server" /></td><td>Hobbies</td><td><asp:TextBox ID="txtHobbies" runat="server" /></td></tr>
</table>
<asp:Literal ID="ltlMessage" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Save" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
</asp:Content>
