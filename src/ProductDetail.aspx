<%@ Page Title="Product" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="ProductDetail.aspx.vb" Inherits="alvofen.ProductDetail" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <a id="A1" runat="server" href="~/Default.aspx">Home</a> &gt; <a id="A2" runat="server" href="~/ProductListing.aspx">Products</a> &gt; Product
    <h2>Product</h2>
    <asp:Button ID="btn_back" runat="server" Text="Back" />
    <table>
        <tr><td>Brand</td><td><asp:Label ID="lbl_brandname" runat="server" /></td></tr>
        <tr><td>Product</td><td><asp:Label ID="lbl_productname" runat="server" /></td></tr>
        <tr><td>Lot Number(s)</td><td><asp:Label ID="lbl_lotnumber" runat="server" /></td></tr>
        <tr><td>Barcode</td><td><asp:TextBox ID="txt_barcode" runat="server" />
            Labels: <input id="txt_barcodeQuantity" runat="server" type="number" min="0" />
            <asp:Button ID="btn_print" runat="server" Text="Print" /></td></tr>
        <tr><td>Preparation</td><td><asp:Label ID="lbl_preparation" runat="server" /></td></tr>
        <tr><td>Packaging</td><td><asp:Label ID="lbl_packaging" runat="server" /></td></tr>
        <tr><td>Exp Date(s)</td><td><asp:Label ID="lbl_expdate" runat="server" /></td></tr>
        <tr><td>Special Price</td><td><asp:Label ID="lbl_sp" runat="server" /></td></tr>
        <tr><td>Distribution Price</td><td><asp:Label ID="lbl_dp" runat="server" /></td></tr>
        <tr><td>Retail Price</td><td><asp:Label ID="lbl_rp" runat="server" /></td></tr>
        <tr><td>Government Price</td><td><asp:Label ID="lbl_gp" runat="server" /></td></tr>
        <tr id="tr_picture" runat="server"><td>Picture</td><td><asp:Image ID="product_img" runat="server" AlternateText="no picture" /></td></tr>
        <tr><td>New picture</td><td><asp:FileUpload ID="fileupload_productImg" runat="server" accept="image/*" /></td></tr>
    </table>
    <asp:Button ID="btn_save" runat="server" Text="Save" />
    <asp:Button ID="btn_cancel" runat="server" Text="Cancel" />
</asp:Content>
