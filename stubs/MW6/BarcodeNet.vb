' Stand-in for MW6.Barcode.BarcodeNet of the MW6 barcode library: a linear barcode through
' ZXing.Net, in the symbologies that the program uses.
Namespace MW6.Barcode
    Public Enum enumSymbologyType
        BarcodeType_CODE128
    End Enum

    Public Class BarcodeNet
        Inherits SymbolNet

        Public SymbologyType As enumSymbologyType = enumSymbologyType.BarcodeType_CODE128
        Public ShowText As Boolean = True

        Protected Overrides Function NewWriter() As BarcodeWriter
            Dim bw As New BarcodeWriter With {.Format = BarcodeFormat.CODE_128}
            bw.Options.PureBarcode = Not ShowText
            Return bw
        End Function
    End Class
End Namespace
