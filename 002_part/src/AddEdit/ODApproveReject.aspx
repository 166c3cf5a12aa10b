<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditODRecords" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Approve / Reject OD" /></oem:EasyMenu>
<asp:Label ID="lblODRecordIdId" runat="server" Visible="false" />
Employee <asp:Label ID="lblEmployeeId" runat="server" /><br />
From <asp:TextBox ID="txtFromDate" runat="server" /><obout2:Calendar ID="calfromDate" runat="server" TextBoxId="txtFromDate" />
To <asp:TextBox ID="txtToDate" runat="server" /><obout2:Calendar ID="calToDate" runat="server" TextBoxId="txtToDate" /><br />
In Time <asp:TextBox ID="txtInTime" runat="server" /><obout2:Calendar ID="calInTime" runat="server" TextBoxId="txtInTime" DateFormat="HH:mm" />
Out Time <asp:TextBox ID="txtOutTime" runat="server" /><obout2:Calendar ID="calOutTime" runat="server" TextBoxId="txtOutTime" DateFormat="HH:mm" /><br />
Status <asp:DropDownList ID="drpOnDutyStatus" runat="server"><asp:ListItem>Applied</asp:ListItem><asp:ListItem>Approved</asp:ListItem><asp:ListItem>Rejected</asp:ListItem></asp:DropDownList>
Approved Date <asp:TextBox ID="txtApprovedDate" runat="server" /><obout2:Calendar ID="calApprovedDate" runat="server" TextBoxId="txtApprovedDate" />
Approved By <asp:TextBox ID="txtApprovedBy" runat="server" /><br />
Reason <asp:TextBox ID="txtReason" runat="server" /> Remark <asp:TextBox ID="txtRemark" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Save" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
<p><asp:Literal ID="ltlMessage" runat="server" /></p>
</asp:Content>
