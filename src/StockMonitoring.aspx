<%@ Page Title="Stocks" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="StockMonitoring.aspx.vb" Inherits="alvofen.StockMonitoring" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <a id="A1" runat="server" href="~/Default.aspx">Home</a> &gt; Stocks
    <h2>Stocks</h2>
    <p>Product, brand or barcode: <asp:TextBox ID="txt_search" runat="server" AutoPostBack="true" /></p>
    <asp:GridView ID="grdview" runat="server" />
</asp:Content>
