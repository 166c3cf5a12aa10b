<%@ Page Language="VB" AutoEventWireup="false" Inherits="DailyReports" %>
<!DOCTYPE html>
<html><head runat="server"><title>Daily Reports</title></head><body><form id="form1" runat="server"></form></body></html>
