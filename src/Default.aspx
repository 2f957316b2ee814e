<%@ Page Title="Home" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="alvofen.WebForm1" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <h2>Sales and Inventory</h2>
</asp:Content>
