' Stand-in for MW6.QRCode.QRCodeNet of the MW6 barcode library: a QR Code through ZXing.Net.
Namespace MW6.QRCode
    Public Class QRCodeNet
        Inherits SymbolNet

        Protected Overrides Function NewWriter() As BarcodeWriter
            Return New BarcodeWriter With {.Format = BarcodeFormat.QR_CODE}
        End Function
    End Class
End Namespace
