<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ShiftScheduling" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Flyout2" TagPrefix="ofly" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<script type="text/javascript" src="ShiftEdit.js"></script>
<asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" />
<asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" />
<asp:Label ID="Label8" runat="server" Text="Month" /><asp:Label ID="Label9" runat="server" Text=" / Year" /> <asp:DropDownList ID="drpMonth" runat="server" /> <asp:DropDownList ID="drpYear" runat="server" />
<asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" />
<asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" />
<asp:Label ID="Label5" runat="server" Text="Designation" /> <asp:DropDownList ID="drpDesignation" runat="server" />
<asp:Label ID="Label6" runat="server" Text="Employment Type" /> <asp:DropDownList ID="drpEmployment" runat="server" />
<asp:Button ID="btnGo" runat="server" Text="Go" />
<asp:Label ID="lblMonth" runat="server" style="display:none" /><asp:Label ID="lblYear" runat="server" style="display:none" />
<asp:Button ID="btnImport" runat="server" Text="Import" /> <asp:Button ID="btnExport" runat="server" Text="Export" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="Id" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="EmployeeId" HeaderText="Employee Id" />
<obout:Column DataField="EmployeeName" HeaderText="Name" />
<obout:Column DataField="1" HeaderText="1" /><obout:Column DataField="2" HeaderText="2" /><obout:Column DataField="3" HeaderText="3" /><obout:Column DataField="4" HeaderText="4" /><obout:Column DataField="5" HeaderText="5" /><obout:Column DataField="6" HeaderText="6" /><obout:Column DataField="7" HeaderText="7" /><obout:Column DataField="8" HeaderText="8" />
<obout:Column DataField="9" HeaderText="9" /><obout:Column DataField="10" HeaderText="10" /><obout:Column DataField="11" HeaderText="11" /><obout:Column DataField="12" HeaderText="12" /><obout:Column DataField="13" HeaderText="13" /><obout:Column DataField="14" HeaderText="14" /><obout:Column DataField="15" HeaderText="15" /><obout:Column DataField="16" HeaderText="16" />
<obout:Column DataField="17" HeaderText="17" /><obout:Column DataField="18" HeaderText="18" /><obout:Column DataField="19" HeaderText="19" /><obout:Column DataField="20" HeaderText="20" /><obout:Column DataField="21" HeaderText="21" /><obout:Column DataField="22" HeaderText="22" /><obout:Column DataField="23" HeaderText="23" /><obout:Column DataField="24" HeaderText="24" />
<obout:Column DataField="25" HeaderText="25" /><obout:Column DataField="26" HeaderText="26" /><obout:Column DataField="27" HeaderText="27" /><obout:Column DataField="28" HeaderText="28" /><obout:Column DataField="29" HeaderText="29" /><obout:Column DataField="30" HeaderText="30" /><obout:Column DataField="31" HeaderText="31" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><asp:PlaceHolder runat="server" Visible='<%# Session("ShiftEdit") = "Edit" %>'><a href="#" onclick="return editShift(this, '<%# Container.Value %>')">Edit</a></asp:PlaceHolder></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
<asp:Button ID="btnFirst" runat="server" Text="|&lt;" /> <asp:Button ID="btnPrev" runat="server" Text="&lt;" />
<asp:Button ID="btnNext" runat="server" Text="&gt;" /> <asp:Button ID="btnLast" runat="server" Text="&gt;|" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="20" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" />
<asp:Literal ID="lblPage" runat="server" />
<ofly:Flyout ID="flyoutEdit" runat="server">
<table id="tableEdit" runat="server">
<tr><td>1<br /><asp:DropDownList ID="DropDownList1" runat="server" /></td><td>2<br /><asp:DropDownList ID="DropDownList2" runat="server" /></td><td>3<br /><asp:DropDownList ID="DropDownList3" runat="server" /></td><td>4<br /><asp:DropDownList ID="DropDownList4" runat="server" /></td><td>5<br /><asp:DropDownList ID="DropDownList5" runat="server" /></td><td>6<br /><asp:DropDownList ID="DropDownList6" runat="server" /></td><td>7<br /><asp:DropDownList ID="DropDownList7" runat="server" /></td><td>8<br /><asp:DropDownList ID="DropDownList8" runat="server" /></td></tr>
<tr><td>9<br /><asp:DropDownList ID="DropDownList9" runat="server" /></td><td>10<br /><asp:DropDownList ID="DropDownList10" runat="server" /></td><td>11<br /><asp:DropDownList ID="DropDownList11" runat="server" /></td><td>12<br /><asp:DropDownList ID="DropDownList12" runat="server" /></td><td>13<br /><asp:DropDownList ID="DropDownList13" runat="server" /></td><td>14<br /><asp:DropDownList ID="DropDownList14" runat="server" /></td><td>15<br /><asp:DropDownList ID="DropDownList15" runat="server" /></td><td>16<br /><asp:DropDownList ID="DropDownList16" runat="server" /></td></tr>
<tr><td>17<br /><asp:DropDownList ID="DropDownList17" runat="server" /></td><td>18<br /><asp:DropDownList ID="DropDownList18" runat="server" /></td><td>19<br /><asp:DropDownList ID="DropDownList19" runat="server" /></td><td>20<br /><asp:DropDownList ID="DropDownList20" runat="server" /></td><td>21<br /><asp:DropDownList ID="DropDownList21" runat="server" /></td><td>22<br /><asp:DropDownList ID="DropDownList22" runat="server" /></td><td>23<br /><asp:DropDownList ID="DropDownList23" runat="server" /></td><td>24<br /><asp:DropDownList ID="DropDownList24" runat="server" /></td></tr>
<tr><td>25<br /><asp:DropDownList ID="DropDownList25" runat="server" /></td><td>26<br /><asp:DropDownList ID="DropDownList26" runat="server" /></td><td>27<br /><asp:DropDownList ID="DropDownList27" runat="server" /></td><td>28<br /><asp:DropDownList ID="DropDownList28" runat="server" /></td><td>29<br /><asp:DropDownList ID="DropDownList29" runat="server" /></td><td>30<br /><asp:DropDownList ID="DropDownList30" runat="server" /></td><td>31<br /><asp:DropDownList ID="DropDownList31" runat="server" /></td></tr>
</table>
<input type="hidden" id="ipEditId" runat="server" />
<asp:Button ID="UpdateShift" runat="server" Text="Update Shift" />
</ofly:Flyout>
</asp:Content>
