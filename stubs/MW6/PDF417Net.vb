' Stand-in for MW6.PDF417.PDF417Net of the MW6 barcode library: a PDF417 through ZXing.Net.
Namespace MW6.PDF417
    Public Class PDF417Net
        Inherits SymbolNet

        Protected Overrides Function NewWriter() As BarcodeWriter
            Return New BarcodeWriter With {.Format = BarcodeFormat.PDF_417}
        End Function
    End Class
End Namespace
