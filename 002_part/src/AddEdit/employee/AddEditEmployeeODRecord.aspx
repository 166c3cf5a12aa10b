<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/Admin.Master" Inherits="AddEdit_employee_AddEditEmployeeODRecord" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server" />
