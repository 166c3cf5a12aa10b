<%@ Page Language="VB" AutoEventWireup="false" Inherits="MonthlyReports" %>
<!DOCTYPE html>
<html><head runat="server"><title>Monthly Reports</title></head><body><form id="form1" runat="server"></form></body></html>
