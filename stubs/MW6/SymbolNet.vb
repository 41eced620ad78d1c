' Stand-in for the MW6 barcode library (not to be had): what its barcode classes share.
' ZXing.Net encodes the data and draws the symbol, so the image reads back as Data.
Namespace MW6
    Public MustInherit Class SymbolNet
        Public Data As String = ""
        ' Pixels a module at the natural size, and the bar height of a linear symbol.
        Const ModuleSize As Long = 3
        Const BarHeight As Long = 60
        Dim Width, Height As Long

        Protected MustOverride Function NewWriter() As BarcodeWriter

        ''' <summary>
        ''' The symbol asked at the smallest size, which ZXing draws at one pixel a module.
        ''' </summary>
        Private Function Natural() As BitMatrix
            Dim bw As BarcodeWriter = NewWriter()
            bw.Options.Width = 1
            bw.Options.Height = 1
            Return bw.Encode(Data)
        End Function

        ''' <summary>
        ''' The rows and columns of the symbol, quiet zone included, at one pixel a module.
        ''' </summary>
        Public Sub GetActualRC(ByRef rows As Long, ByRef cols As Long)
            Dim m As BitMatrix = Natural()
            rows = m.Height
            cols = m.Width
        End Sub

        ''' <summary>
        ''' The natural size in pixels, quiet zone included. A linear symbol is one row high, so
        ''' it takes the bar height instead.
        ''' </summary>
        Public Sub GetActualSize(showText As Boolean, g As Graphics, ByRef w As Long, ByRef h As Long)
            Dim m As BitMatrix = Natural()
            w = m.Width * ModuleSize
            h = If(m.Height = 1, BarHeight, m.Height * ModuleSize)
        End Sub

        Public Sub SetSize(w As Long, h As Long)
            Width = w
            Height = h
        End Sub

        ''' <summary>
        ''' Writes the symbol at the set size, and leaves the stream at its start to be read.
        ''' </summary>
        Public Sub SaveAsMemory(stream As Stream, format As ImageFormat)
            Dim bw As BarcodeWriter = NewWriter()
            bw.Options.Width = Width
            bw.Options.Height = Height
            Using bmp As Bitmap = bw.Write(Data)
                bmp.Save(stream, format)
            End Using
            stream.Position = 0
        End Sub
    End Class
End Namespace
