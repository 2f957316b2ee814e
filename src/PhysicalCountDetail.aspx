<%@ Page Title="Physical Count" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="PhysicalCountDetail.aspx.vb" Inherits="alvofen.PhysicalCountDetail" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <a id="A1" runat="server" href="~/Default.aspx">Home</a> &gt; <a id="A2" runat="server" href="~/PhysicalCount.aspx">Physical Counts</a> &gt; Count
    <h2><asp:Label ID="physcount_name" runat="server" /></h2>
    <p>Product, brand, lot or barcode: <asp:TextBox ID="txt_search" runat="server" AutoPostBack="true" />
        <asp:Button ID="btn_show" runat="server" Text="Show all" /></p>
    <asp:GridView ID="grdview" runat="server">
        <Columns>
            <asp:ButtonField CommandName="Select" Text="Select" />
        </Columns>
    </asp:GridView>
</asp:Content>
