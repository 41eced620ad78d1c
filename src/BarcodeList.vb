Public Class BarcodeList
    ''' <summary>
    ''' The chosen barcode type, the Name that BarcodeDesign gives the element; "" when the list
    ''' is closed without a choice.
    ''' </summary>
    Public Output As String = ""
    Private Sub btBarcode_Click(sender As Object, e As EventArgs) Handles btQR.Click, btDM.Click, btPDF.Click, bt128.Click
        ' Each button holds its barcode type in Tag.
        Output = sender.Tag
        Me.Close()
    End Sub
End Class
