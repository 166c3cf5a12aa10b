<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="DeviceUserList" %>
<%@ Register Assembly="Obout" Namespace="Obout.Grid" TagPrefix="obout" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<obout:Grid ID="grid1" runat="server" AllowPaging="false">
<Columns>
<obout:Column DataField="UserId" HeaderText="User Id" />
<obout:Column DataField="UserName" HeaderText="Name" />
<obout:Column DataField="Card" HeaderText="Card" />
<obout:Column DataField="FpCount" HeaderText="Fingerprints" />
<obout:Column DataField="FaceCount" HeaderText="Faces" />
<obout:Column DataField="AuthMode" HeaderText="Authentication" />
<obout:Column DataField="UpdatedDate" HeaderText="Updated" />
</Columns>
</obout:Grid>
</asp:Content>
