<%@ Page Language="VB" AutoEventWireup="false" Inherits="LeaveRecordsReport" %>
<!DOCTYPE html>
<html><head runat="server"><title>Leave Records Report</title></head><body><form id="form1" runat="server"></form></body></html>
