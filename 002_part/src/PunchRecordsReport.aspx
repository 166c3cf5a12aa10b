<%@ Page Language="VB" AutoEventWireup="false" Inherits="PunchRecordsReport" %>
<!DOCTYPE html>
<html><head runat="server"><title>Punch Records Report</title></head><body><form id="form1" runat="server"></form></body></html>
