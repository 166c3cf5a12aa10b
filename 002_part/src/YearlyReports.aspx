<%@ Page Language="VB" AutoEventWireup="false" Inherits="YearlyReports" %>
<!DOCTYPE html>
<html><head runat="server"><title>Yearly Reports</title></head><body><form id="form1" runat="server"></form></body></html>
