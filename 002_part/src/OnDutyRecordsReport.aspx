<%@ Page Language="VB" AutoEventWireup="false" Inherits="OnDutyRecordsReport" %>
<!DOCTYPE html>
<html><head runat="server"><title>On Duty Records Report</title></head><body><form id="form1" runat="server"></form></body></html>
