<%@ Page Title="Order" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="OrderDetail.aspx.vb" Inherits="alvofen.OrderDetail" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <a id="A1" runat="server" href="~/Default.aspx">Home</a> &gt; <a id="A2" runat="server" href="~/OrderMonitoring.aspx">Orders</a> &gt; Order
    <h2>Order</h2>
    <asp:Button ID="btn_back" runat="server" Text="Back" />
    <table>
        <tr><td>Order No</td><td><asp:Label ID="lbl_orderNo" runat="server" /></td></tr>
        <tr><td>Order Date</td><td><asp:Label ID="lbl_orderDate" runat="server" /></td></tr>
        <tr><td>Client</td><td><asp:Label ID="lbl_name" runat="server" /></td></tr>
        <tr><td>Address</td><td><asp:Label ID="lbl_address" runat="server" /></td></tr>
        <tr><td>PO#/PR#/Notes/Terms</td><td><asp:Label ID="lbl_terms" runat="server" /></td></tr>
        <tr><td>Order Type</td><td><asp:Label ID="lbl_orderType" runat="server" /></td></tr>
        <tr><td>Order Total</td><td><asp:Label ID="lbl_orderTotal" runat="server" /></td></tr>
    </table>
    <asp:GridView ID="grdview" runat="server" />
</asp:Content>
