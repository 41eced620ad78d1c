' Stand-in for MW6.DataMatrix.DataMatrixNet of the MW6 barcode library: a Data Matrix through
' ZXing.Net.
Namespace MW6.DataMatrix
    Public Class DataMatrixNet
        Inherits SymbolNet

        ''' <summary>
        ''' A leading character 232 is the FNC1 codeword: the symbol is then GS1, and each group
        ''' separator (29) in the data stands for FNC1.
        ''' </summary>
        Function GS1() As Boolean
            Return Data.StartsWith(ChrW(232))
        End Function

        Protected Overrides Function Content() As String
            Return If(GS1(), Data.Substring(1), Data)
        End Function

        Protected Overrides Function NewWriter() As BarcodeWriter
            Dim bw As New BarcodeWriter With {.Format = BarcodeFormat.DATA_MATRIX}
            bw.Options.GS1Format = GS1()
            bw.Options.Hints(EncodeHintType.DATA_MATRIX_COMPACT) = GS1()
            Return bw
        End Function
    End Class
End Namespace
