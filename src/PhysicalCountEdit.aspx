<%@ Page Title="Physical Count Item" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="PhysicalCountEdit.aspx.vb" Inherits="alvofen.PhysicalCountEdit" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <a id="A1" runat="server" href="~/Default.aspx">Home</a> &gt; <a id="A2" runat="server" href="~/PhysicalCount.aspx">Physical Counts</a> &gt;
    <a id="A3" runat="server">Count</a> &gt; Item
    <h2>Physical Count Item</h2>
    <table>
        <tr><td>Brand ID</td><td><asp:Label ID="lbl_brandid" runat="server" /></td></tr>
        <tr><td>Item No</td><td><asp:Label ID="lbl_itemNo" runat="server" /></td></tr>
        <tr><td>Product</td><td><asp:Label ID="lbl_productName" runat="server" /></td></tr>
        <tr><td>Brand</td><td><asp:Label ID="lbl_brand" runat="server" /></td></tr>
        <tr><td>Lot No.</td><td><asp:Label ID="lbl_lotno" runat="server" /></td></tr>
        <tr><td>Exp. Date</td><td><asp:Label ID="lbl_expdate" runat="server" /></td></tr>
        <tr><td>Barcode</td><td><asp:TextBox ID="txt_barcode" runat="server" AutoPostBack="true" />
            Labels: <input id="txt_barcodeQuantity" runat="server" type="number" min="0" />
            <asp:Button ID="btn_print" runat="server" Text="Print" /></td></tr>
        <tr><td>System Count</td><td><asp:Label ID="lbl_systemCount" runat="server" /></td></tr>
        <tr><td>Physical Count</td><td><asp:TextBox ID="txt_physicalCount" runat="server" /> <asp:Label ID="lbl_packaging" runat="server" /></td></tr>
        <tr id="tr_picture" runat="server"><td>Picture</td><td><asp:Image ID="product_img" runat="server" AlternateText="no picture" /></td></tr>
        <tr><td>New picture</td><td><asp:FileUpload ID="fileupload_productImg" runat="server" accept="image/*" /></td></tr>
    </table>
    <asp:Button ID="btn_save" runat="server" Text="Save" />
    <asp:Button ID="btn_cancel" runat="server" Text="Cancel" />
</asp:Content>
