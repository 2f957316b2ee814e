''' <summary>
''' Shows the param barcode as CODE_128 labels: one SVG data URI is built and added once for each
''' label asked.
''' </summary>
Public Class GeneratedBarcode
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The param query value is "barcode?quantity", as the Print buttons write it
        Dim param() As String = Split(Request.QueryString("param").ToString, "?")
        Dim writer As New ZXing.BarcodeWriterSvg With {.Format = ZXing.BarcodeFormat.CODE_128}
        Dim image As String = "data:image/svg+xml;base64," & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(writer.Write(param(0)).Content))

        ' Val reads a non-numeric quantity as 0, which adds no labels; param(1) exists only when
        ' the value has its '?'.
        For label As Integer = 1 To Val(param(1))
            ph_labels.Controls.Add(New Image With {.ImageUrl = image, .AlternateText = param(0)})
        Next
    End Sub
End Class
