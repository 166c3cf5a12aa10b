<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="ImportUsersfromUSB" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Import Users from USB" /></oem:EasyMenu>
<table>
<tr><td>Company</td><td><asp:DropDownList ID="drpCompny" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Department</td><td><asp:DropDownList ID="drpDepartment" runat="server" /></td></tr>
<tr><td>File</td><td><asp:FileUpload ID="fileUpload" runat="server" /> <asp:Button ID="btnLoad" runat="server" Text="Load" /></td></tr>
</table>
<obout:Grid ID="grid1" runat="server" AllowPaging="true" PageSize="15">
<Columns>
<obout:Column DataField="UserId" HeaderText="User Id" />
<obout:Column DataField="UserName" HeaderText="Name" />
<obout:Column DataField="Card" HeaderText="Card" />
<obout:Column DataField="FpCount" HeaderText="Fingerprints" />
<obout:Column DataField="FaceCount" HeaderText="Faces" />
<obout:Column DataField="AuthMode" HeaderText="Authentication" />
</Columns>
</obout:Grid>
Import: <asp:CheckBox ID="chkNameSelect" runat="server" Text="Name" Checked="true" /> <asp:CheckBox ID="chkCardSelect" runat="server" Text="Card" Checked="true" />
<asp:CheckBox ID="chkFpSelect" runat="server" Text="Fingerprints" /> <asp:CheckBox ID="chkFaceSelect" runat="server" Text="Faces" />
<asp:Literal ID="ltlMessage" runat="server" />
<asp:Button ID="btnDownload" runat="server" Text="Import" />
</asp:Content>
