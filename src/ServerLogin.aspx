<%@ Page Title="Server" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="ServerLogin.aspx.vb" Inherits="alvofen.ServerLogin" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <asp:Label ID="Label1" runat="server" AssociatedControlID="txt_serverName" Text="Database server" />
    <asp:TextBox ID="txt_serverName" runat="server" />
    <asp:Button ID="btn_login" runat="server" Text="Login" />
</asp:Content>
