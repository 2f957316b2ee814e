<%@ Page Title="Physical Counts" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="PhysicalCount.aspx.vb" Inherits="alvofen.PhysicalCount" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <a id="A1" runat="server" href="~/Default.aspx">Home</a> &gt; Physical Counts
    <h2>Physical Counts</h2>
    <p>Date of inventory: <input id="dt_dateOfInventory" runat="server" type="date" />
        <asp:Button ID="btn_submit" runat="server" Text="Submit" /></p>
    <asp:GridView ID="grdview" runat="server">
        <Columns>
            <asp:ButtonField CommandName="Select" Text="Select" />
        </Columns>
    </asp:GridView>
</asp:Content>
