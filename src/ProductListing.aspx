<%@ Page Title="Products" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="ProductListing.aspx.vb" Inherits="alvofen.ProductListing" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <a id="A1" runat="server" href="~/Default.aspx">Home</a> &gt; Products
    <h2>Products</h2>
    <p>Name, brand or barcode: <asp:TextBox ID="txt_search" runat="server" AutoPostBack="true" /></p>
    <asp:GridView ID="grdview" runat="server">
        <Columns>
            <asp:ButtonField CommandName="Select" Text="Select" />
        </Columns>
    </asp:GridView>
</asp:Content>
