' Stand-in for MW6.DataMatrix.DataMatrixNet of the MW6 barcode library: a square Data Matrix
' through ZXing.Net.
Namespace MW6.DataMatrix
    Public Class DataMatrixNet
        Inherits SymbolNet

        Protected Overrides Function NewWriter() As BarcodeWriter
            ' A Data Matrix needs a quiet zone of one module to be found.
            Return New BarcodeWriter With {.Format = BarcodeFormat.DATA_MATRIX,
                .Options = New Global.ZXing.Datamatrix.DatamatrixEncodingOptions With {.SymbolShape = Global.ZXing.Datamatrix.Encoder.SymbolShapeHint.FORCE_SQUARE, .Margin = 1}}
        End Function
    End Class
End Namespace
