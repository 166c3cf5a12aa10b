<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="PunchRecords" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" />
<asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" />
<asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" />
<asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" /><br />
<asp:Label ID="Label5" runat="server" Text="From" /> <asp:TextBox ID="txtFrom" runat="server" /><obout2:Calendar ID="calFrom" runat="server" TextBoxId="txtFrom" DateFormat="yyyy-MM-dd HH:mm" />
<asp:Label ID="Label6" runat="server" Text="To" /> <asp:TextBox ID="txtTo" runat="server" /><obout2:Calendar ID="calTo" runat="server" TextBoxId="txtTo" DateFormat="yyyy-MM-dd HH:mm" />
<asp:Label ID="Label7" runat="server" Text="Log Type" /> <asp:DropDownList ID="drpLogType" runat="server"><asp:ListItem>All</asp:ListItem><asp:ListItem>Manual</asp:ListItem><asp:ListItem>Device</asp:ListItem></asp:DropDownList>
<asp:Button ID="btnGo" runat="server" Text="Go" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="EmployeeId" HeaderText="Employee Id" />
<obout:Column DataField="EmployeeName" HeaderText="Name" />
<obout:Column DataField="LogDate" HeaderText="Log Date" />
<obout:Column DataField="FunctionCode" HeaderText="Function Code" />
<obout:Column DataField="Devicename" HeaderText="Device" />
<obout:Column DataField="IsManual" HeaderText="Manual" TemplateId="tplManual" />
<obout:Column DataField="DownloadDate" HeaderText="Download Date" />
<obout:Column DataField="Id" HeaderText="" TemplateId="tplEditBtn" />
<obout:Column DataField="Id" HeaderText="" TemplateId="tplDeleteBtn" />
</Columns>
<Templates>
<obout:GridTemplate runat="server" ID="tplEditBtn"><Template><a href='AddEdit/AddEditPunchRecord.aspx?Code=<%# Container.Value %>'><%# Session("PunchEdit") %></a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplDeleteBtn"><Template><a href='AddEdit/AddEditPunchRecord.aspx?Code=<%# Container.Value %>&amp;Command=Delete'><%# Session("PunchDelete") %></a></Template></obout:GridTemplate>
<obout:GridTemplate runat="server" ID="tplManual"><Template><%# If(Container.Value = "1", "Yes", "No") %></Template></obout:GridTemplate>
</Templates>
</obout:Grid>
<asp:Button ID="btnFirst" runat="server" Text="First" /> <asp:Button ID="btnPrev" runat="server" Text="Prev" /> <asp:Button ID="btnNext" runat="server" Text="Next" /> <asp:Button ID="btnLast" runat="server" Text="Last" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" />
<asp:Literal ID="lblPage" runat="server" />
</asp:Content>
