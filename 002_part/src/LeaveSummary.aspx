<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="LeaveSummary" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:RadioButtonList ID="rbtn_Leaves" runat="server" AutoPostBack="true" RepeatDirection="Horizontal"><asp:ListItem Selected="True">Taken</asp:ListItem><asp:ListItem>Balance</asp:ListItem><asp:ListItem>Allowed</asp:ListItem></asp:RadioButtonList>
<asp:Button ID="btnExport" runat="server" Text="Export" /> <asp:Button ID="btnImport" runat="server" Text="Import" /><br />
<asp:Label ID="Label1" runat="server" Text="Company" /> <asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" /> <asp:Label ID="Label2" runat="server" Text="Department" /> <asp:DropDownList ID="drpDepartment" runat="server" />
<asp:Label ID="Label3" runat="server" Text="Employee Id" /> <asp:TextBox ID="txtId" runat="server" /> <asp:Label ID="Label4" runat="server" Text="Name" /> <asp:TextBox ID="txtName" runat="server" /><br />
<asp:Label ID="Label5" runat="server" Text="Designation" /> <asp:DropDownList ID="drpDesignation" runat="server" /> <asp:Label ID="Label6" runat="server" Text="Employment Type" /> <asp:DropDownList ID="drpEmployment" runat="server" />
<asp:Label ID="Label7" runat="server" Text="Status" /> <asp:DropDownList ID="drpStatus" runat="server"><asp:ListItem>All</asp:ListItem><asp:ListItem>Active</asp:ListItem><asp:ListItem>Inactive</asp:ListItem></asp:DropDownList>
<asp:Label ID="Label8" runat="server" Text="Year" /> <asp:DropDownList ID="drpYear" runat="server" /> <asp:Button ID="btnGo" runat="server" Text="Go" />
<obout:Grid ID="grid1" runat="server" AllowPaging="false" />
<asp:Button ID="btnFirst" runat="server" Text="First" /> <asp:Button ID="btnPrev" runat="server" Text="Prev" /> <asp:Button ID="btnNext" runat="server" Text="Next" /> <asp:Button ID="btnLast" runat="server" Text="Last" />
Page size <asp:TextBox ID="txtPageSize" runat="server" Text="100" /> <asp:Button ID="btnPageSize" runat="server" Text="Set" />
<asp:Literal ID="lblPage" runat="server" />
</asp:Content>
