' Stand-in for the Telerik.Web.UI controls, written from the site's own usage: the barcode, which
' renders its Text as a QR code PNG image (encoded by the QRCoder package) inside a data: URI.
Namespace Telerik.Web.UI

    Public Enum BarcodeType
        QRCode
    End Enum

    <ParseChildren(True), PersistChildren(False)>
    Public Class RadBarcode
        Inherits WebControl

        Public Property [Type] As BarcodeType

        Public Property Text As String
            Get
                Return If(ViewState("Text"), "")
            End Get
            Set(ByVal value As String)
                ViewState("Text") = value
            End Set
        End Property

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property QRCodeSettings As New Barcode.QRCodeSettings

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Img
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
            Dim data As QRCoder.QRCodeData = New QRCoder.QRCodeGenerator().CreateQrCode(Text, QRCoder.QRCodeGenerator.ECCLevel.M)
            Dim png As Byte() = New QRCoder.PngByteQRCode(data).GetGraphic(10, True)
            writer.AddAttribute(HtmlTextWriterAttribute.Src, "data:image/png;base64," & Convert.ToBase64String(png))
            writer.AddAttribute(HtmlTextWriterAttribute.Alt, "")
            MyBase.AddAttributesToRender(writer)
        End Sub
    End Class

End Namespace

Namespace Telerik.Web.UI.Barcode

    ''' <summary>The markup's QRCodeSettings element; it sets nothing, so the defaults apply.</summary>
    Public Class QRCodeSettings
    End Class

End Namespace
