<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_AddEditLeaveRecord" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.Calendar2" TagPrefix="obout2" %>
<%@ Register Assembly="Obout" Namespace="OboutInc.EasyMenu_Pro" TagPrefix="oem" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<oem:EasyMenu ID="EasymenuTabStrip" runat="server"><oem:MenuItem ID="item1" runat="server" Text="Leave Record" /></oem:EasyMenu>
<asp:Label ID="lblLeaveRecordId" runat="server" Visible="false" /><asp:Label ID="lblEmployeeId" runat="server" Visible="false" />
From <asp:TextBox ID="txtFromDate" runat="server" /><obout2:Calendar ID="calfromDate" runat="server" TextBoxId="txtFromDate" />
To <asp:TextBox ID="txtToDate" runat="server" /><obout2:Calendar ID="calToDate" runat="server" TextBoxId="txtToDate" /><br />
Leave Type <asp:DropDownList ID="drpLeaveType" runat="server" />
Value <asp:DropDownList ID="drpValue" runat="server"><asp:ListItem>Full Day</asp:ListItem><asp:ListItem>1/2 Day</asp:ListItem><asp:ListItem>1/4 Day</asp:ListItem><asp:ListItem>3/4 day</asp:ListItem></asp:DropDownList>
Status <asp:DropDownList ID="drpLeaveStatus" runat="server"><asp:ListItem>Applied</asp:ListItem><asp:ListItem>Approved</asp:ListItem><asp:ListItem>Rejected</asp:ListItem></asp:DropDownList><br />
Approved Date <asp:TextBox ID="txtApprovedDate" runat="server" /><obout2:Calendar ID="calApprovedDate" runat="server" TextBoxId="txtApprovedDate" />
Approved By <asp:TextBox ID="txtApprovedBy" runat="server" /><br />
Reason <asp:TextBox ID="txtReason" runat="server" /> Remark <asp:TextBox ID="txtRemark" runat="server" /><br />
<asp:Button ID="btnOK" runat="server" Text="Add" /> <asp:Button ID="btnBack" runat="server" Text="Back" />
<p><asp:Literal ID="ltlMessage" runat="server" /></p>
</asp:Content>
