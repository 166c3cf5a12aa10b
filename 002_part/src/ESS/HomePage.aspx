<%@ Page Language="VB" AutoEventWireup="false" MasterPageFile="~/ESS/HeaderFooter.Master" Inherits="HomePage" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server"></asp:Content>
