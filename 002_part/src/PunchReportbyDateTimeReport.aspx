<%@ Page Language="VB" AutoEventWireup="false" Inherits="PunchReportbyDateTimeReport" %>
<!DOCTYPE html>
<html><head runat="server"><title>Punch Report by Date and Time</title></head><body><form id="form1" runat="server"></form></body></html>
