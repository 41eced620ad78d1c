''' <summary>
''' Tes Print, and printing with data, read back from the PDF that the printer
''' stand-in writes.
''' </summary>
Public Class PrintTests
    Implements IDisposable

    ''' <summary>
    ''' Printed compares this folder's files before and after a print, so the one new file there is
    ''' taken as the job's PDF.
    ''' </summary>
    Const PdfFolder As String = "/tmp/peltero-pdf"
    Const DetailDN As String = "#DETAILDN#{""HeaderHeight"":30,""RowHeight"":25,""Margin"":4,""HeaderSize"":8,""RowSize"":8,""C1"":170,""C2"":200,""C3"":80}"

    Sub Dispose() Implements IDisposable.Dispose
        CloseWindows()
    End Sub

    ''' <summary>
    ''' Output is read to the end before WaitForExit, so a full pipe cannot stall the child; a
    ''' non-zero exit gives Nothing, which Printed uses to tell an unfinished PDF.
    ''' </summary>
    Function Run(cmd As String, args As String) As String
        Dim psi As New ProcessStartInfo(cmd, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return If(p.ExitCode = 0, out, Nothing)
        End Using
    End Function

    ''' <summary>
    ''' The jobs the print queue has taken so far.
    ''' </summary>
    Function Jobs() As Integer
        ' -W all lists finished jobs as well as waiting ones, one per line, so the count only
        ' grows and an unchanged count means nothing was sent.
        Return Run("lpstat", "-W all -o PDF").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
    End Function

    ''' <summary>
    ''' The PDF that the action prints, once the queue has written it whole.
    ''' </summary>
    Function Printed(act As Action) As String
        Dim before = Directory.GetFiles(PdfFolder)
        act()
        ' Up to 150 rounds of 200 ms, about 30 seconds; pdfinfo fails on a file still being
        ' written, so only a whole PDF is returned.
        For i = 1 To 150
            Pump(200)
            Dim pdf = Directory.GetFiles(PdfFolder).Except(before).FirstOrDefault()
            If pdf IsNot Nothing AndAlso Run("pdfinfo", pdf) IsNot Nothing Then Return pdf
        Next
        Throw New TimeoutException("no PDF printed")
    End Function

    Function Pages(pdf As String) As Integer
        ' Substring(6) drops "Pages:", and the trimmed text becomes the Integer through implicit
        ' conversion.
        Return Run("pdfinfo", pdf).Split({vbLf}, 0).Single(Function(l) l.StartsWith("Pages:")).Substring(6).Trim()
    End Function

    Function Text(pdf As String) As String
        ' -layout keeps each printed row on one line, which the row-count pattern in
        ' TesPrintInDNModeAsksTheRowCount relies on.
        Return Run("pdftotext", "-layout " & pdf & " -")
    End Function

    Function DNDesigner() As BarcodeDesign
        NewDataFolder()
        Dim frm = OpenDesigner(True)
        ' One element holds the detail table with its settings, 400 by 150 at (10, 40); the other
        ' prints the page number.
        Dim table As Button = frm.NewLabel(), page As Button = frm.NewLabel()
        table.Text = DetailDN
        table.Bounds = New Rectangle(10, 40, 400, 150)
        page.Text = "#PAGE#"
        page.Bounds = New Rectangle(300, 240, 150, 30)
        Return frm
    End Function

    <Fact>
    Sub TesPrintInLabelModePrintsTheLayout()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Click(frm, "btLabel")
        Elements(frm).Single().Text = "HELLO"
        Elements(frm).Single().Top = 150
        Click(frm, "Button5")
        Click(frm, "Button8")
        Dim qr As Button = frm.NewBarcode("barcodeQR")
        qr.Text = "QRDATA"
        qr.Bounds = New Rectangle(200, 20, 120, 120)

        ' Button6 is the test print; pdftoppm renders the PDF at 150 dpi to pdf & ".png", and the
        ' QR code is read back from that picture.
        Dim pdf = Printed(Sub() Click(frm, "Button6"))
        Assert.Equal(1, Pages(pdf))
        Assert.Contains("HELLO", Text(pdf))
        Run("pdftoppm", "-png -r 150 -singlefile " & pdf & " " & pdf)
        Dim reader As New ZXing.BarcodeReader
        Assert.Equal("QRDATA", reader.Decode(New Bitmap(pdf & ".png")).Text)
    End Sub

    <Fact>
    Sub TesPrintInDNModeAsksTheRowCount()
        Dim frm = DNDesigner()
        ' The row-count prompt is answered twice, first with "" and then with "5"; n steps through
        ' the answers.
        Dim answers = {"", "5"}, n = 0
        Dim jobsBefore = Jobs()
        Using Answer(Sub(f)
                         AllControls(f).OfType(Of TextBox).Single().Text = answers(n)
                         n += 1
                         AllControls(f).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                     End Sub)
            ' An empty answer prints nothing.
            Click(frm, "Button6")
            Assert.Equal(jobsBefore, Jobs())
            Dim pdf = Printed(Sub() Click(frm, "Button6"))
            ' The test print breaks the page after the first row; five rows take two pages.
            Assert.Equal(2, Pages(pdf))
            Dim txt = Text(pdf)
            For Each s In {"COL 1", "COL 3", "[---]", "Page 1 of", "Page 2 of"}
                Assert.Contains(s, txt)
            Next
            Assert.Matches("(?m)^\s*5\s+\[---\]", txt)
        End Using
    End Sub

    <Fact>
    Sub WithoutThePrinterConfigNothingPrints()
        Dim dir = NewDataFolder()
        File.Delete(Path.Combine(dir, "PrinterConfig.xml"))
        Dim frm = OpenDesigner()
        Click(frm, "btLabel")
        ' The print shows one message, which the Answer counts and closes; the 500 ms pump gives a
        ' job time to reach the queue if one were sent.
        Dim jobsBefore = Jobs(), messages = 0
        Using Answer(Sub(f)
                         messages += 1
                         f.Close()
                     End Sub)
            Click(frm, "Button6")
            Pump(500)
        End Using
        Assert.Equal({1, jobsBefore}, {messages, Jobs()})
    End Sub

    <Fact>
    Sub PrintWithDataPagesTheDetailTable()
        Dim frm = DNDesigner()
        Dim dt As New DataTable
        For Each c In {"Number", "Deskripsi", "Qty", "Unit"}
            dt.Columns.Add(c)
        Next
        For i = 1 To 16
            dt.Rows.Add("MAT" & i, "ITEM" & i, i, "PC")
        Next
        ' dtDetailDN supplies sixteen rows in four columns, and cetak prints them into the table
        ' element.
        frm.dtDetailDN = dt
        ' Four rows fit on a page, so sixteen fill four pages; the settings name three columns.
        Dim pdf = Printed(Sub() frm.cetak())
        Assert.Equal(4, Pages(pdf))
        Dim txt = Text(pdf)
        For Each s In {"MATERIAL NUMBER", "MATERIAL DESCRIPTION", "QUANTITY", "MAT1 ", "ITEM16", "Page 1 of 4", "Page 4 of 4"}
            Assert.Contains(s, txt)
        Next
        Assert.DoesNotContain("UNIT", txt)
    End Sub
End Class
