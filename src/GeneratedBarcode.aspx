<%@ Page Title="Barcode labels" AutoEventWireup="false" CodeBehind="GeneratedBarcode.aspx.vb" Inherits="alvofen.GeneratedBarcode" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Barcode labels</title>
    <style>img { height: 2.5cm; margin: 0.2cm; }</style>
</head>
<body onload="window.print()">
    <asp:PlaceHolder ID="ph_labels" runat="server" />
</body>
</html>
