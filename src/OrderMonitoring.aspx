<%@ Page Title="Orders" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="OrderMonitoring.aspx.vb" Inherits="alvofen.OrderMonitoring" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <a id="A1" runat="server" href="~/Default.aspx">Home</a> &gt; Orders
    <h2>Orders</h2>
    <p>Order number, client, receipt or terms: <asp:TextBox ID="txt_search" runat="server" AutoPostBack="true" /></p>
    <asp:GridView ID="grdview" runat="server">
        <Columns>
            <asp:ButtonField CommandName="Select" Text="Select" />
        </Columns>
    </asp:GridView>
</asp:Content>
