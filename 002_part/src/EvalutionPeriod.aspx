<%@ Page Language="VB" AutoEventWireup="false" Inherits="Admin_EvalutionPeriod" %>
<%@ Register TagPrefix="owd" Namespace="OboutInc.Window" Assembly="Obout" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Evaluation Period</title></head>
<body>
<form id="form1" runat="server">
<owd:Dialog ID="wnd_EvalutionPeriodMessageWindow" runat="server" Visible="false">
  <asp:Label ID="Label3" runat="server" Text="Evaluation" />
  <p><asp:Label ID="lbl_Evalution" runat="server" /></p>
  <asp:Button ID="btn_EvalutionOk" runat="server" Text="OK" />
</owd:Dialog>
</form>
</body>
</html>
