''' <summary>
''' The designer opens a layout, adds elements, and edits them with the mouse, the
''' keys and its buttons, then saves.
''' </summary>
Public Class DesignerTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so every test ends with
    ''' its windows closed; a form left open would otherwise reach the next test's Answer timer and
    ''' Application.OpenForms.
    ''' </summary>
    Sub Dispose() Implements IDisposable.Dispose
        CloseWindows()
    End Sub

    ''' <summary>
    ''' Single throws unless exactly one panel element has the name, so each lookup also checks that
    ''' the name is unique; text elements are named "", so Named(frm, "") works only while the panel
    ''' holds one text element.
    ''' </summary>
    Function Named(frm As BarcodeDesign, name As String) As Button
        Return Elements(frm).Single(Function(b) b.Name = name)
    End Function

    ''' <summary>
    ''' A text element at a place and size, as if dragged there.
    ''' </summary>
    Function Label(frm As BarcodeDesign, x As Integer, y As Integer, Optional w As Integer = 75, Optional h As Integer = 23) As Button
        ' The tests call setPosTag after each change of place made outside the mouse, as here
        ' after the bounds. The default 75 by 23 is what later sums start from: a 30-pixel drag on
        ' the right edge gives 105.
        Dim lb As Button = frm.NewLabel()
        lb.Bounds = New Rectangle(x, y, w, h)
        frm.setPosTag(lb)
        Return lb
    End Function

    ''' <summary>
    ''' Only the expected symbology is searched, with TryHarder on; ?. returns Nothing when no
    ''' symbol is found, so the assertion fails on the value instead of throwing.
    ''' </summary>
    Function Decode(img As Image, format As ZXing.BarcodeFormat) As String
        Dim reader As New ZXing.BarcodeReader
        reader.Options.TryHarder = True
        reader.Options.PossibleFormats = {format}
        Return reader.Decode(New Bitmap(img))?.Text
    End Function

    <Fact>
    Sub OpenLoadsTheLayoutOfItsMode()
        Dim dir = NewDataFolder()
        ' The row of Type "page" carries page settings, not an element, and comes back as
        ' landscape with a 197 by 394 panel. The text row's empty Type makes it the element named
        ' "", with FontTipe 1 read as bold and Right as MiddleRight.
        File.WriteAllText(Path.Combine(dir, "LabelFormat.xml"), "<NewDataSet>
  <Table1><X>10</X><Y>5</Y><Type>page</Type><Alignment>1</Alignment></Table1>
  <Table1><Label>HELLO</Label><X>20</X><Y>30</Y><Width>100</Width><Height>40</Height><Type /><FontSize>14</FontSize><FontFamily>[FontFamily: Name=DejaVu Serif]</FontFamily><FontTipe>1</FontTipe><Alignment>Right</Alignment></Table1>
  <Table1><Label /><X>200</X><Y>10</Y><Width>3</Width><Height>80</Height><Type>linevertical</Type></Table1>
  <Table1><Label>ABC</Label><X>250</X><Y>20</Y><Width>60</Width><Height>60</Height><Type>barcode</Type></Table1>
  <Table1><Label /><X>300</X><Y>100</Y><Width>50</Width><Height>40</Height><Type>logo</Type></Table1>
</NewDataSet>")
        ' Both layout files are written, so the last check shows that the DN designer reads only
        ' PageFormat.xml.
        File.WriteAllText(Path.Combine(dir, "PageFormat.xml"), "<NewDataSet>
  <Table1><Label>DN</Label><X>1</X><Y>2</Y><Width>30</Width><Height>20</Height><Type /><FontSize>9</FontSize><FontFamily>x</FontFamily><FontTipe>0</FontTipe><Alignment>Center</Alignment></Table1>
</NewDataSet>")
        Dim frm = OpenDesigner()
        Assert.True(frm.ckLandScape.Checked)
        Assert.Equal(New Size(197, 394), frm.Panel1.Size)
        Dim lb = Named(frm, "")
        Assert.Equal({"HELLO", "DejaVu Serif"}, {lb.Text, lb.Font.FontFamily.Name})
        Assert.Equal(New Rectangle(20, 30, 100, 40), lb.Bounds)
        Assert.Equal(New Font("DejaVu Serif", 14, FontStyle.Bold), lb.Font)
        Assert.Equal(ContentAlignment.MiddleRight, lb.TextAlign)
        ' Lines and the logo keep the sizes stored in the file, 3 by 80 and 50 by 40.
        Assert.Equal(New Rectangle(200, 10, 3, 80), Named(frm, "linevertical").Bounds)
        ' The older type "barcode" is a QR code.
        Assert.Equal(New Rectangle(250, 20, 60, 60), Named(frm, "barcodeQR").Bounds)
        Assert.Equal("ABC", Named(frm, "barcodeQR").Text)
        Assert.Equal(New Rectangle(300, 100, 50, 40), Named(frm, "logo").Bounds)

        Dim dn = OpenDesigner(True)
        Assert.Equal("DN", Elements(dn).Single().Text)
    End Sub

    <Fact>
    Sub LabelButtonAddsNewText()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Click(frm, "btLabel")
        Assert.Equal("New Text", Named(frm, "").Text)
    End Sub

    <Fact>
    Sub BarcodeListAddsTheChosenBarcodeWithItsPreview()
        NewDataFolder()
        Dim frm = OpenDesigner()
        ' For each choice an Answer timer clicks that button on the modal BarcodeList, or closes
        ' the list for ""; Click returns only once the list is gone, and Using then stops the
        ' timer before the next round.
        For Each choice In {"btQR", "btDM", "btPDF", "bt128", ""}
            Using Answer(Sub(f) If choice = "" Then f.Close() Else Click(f, choice))
                Click(frm, "btBarcode")
            End Using
        Next
        ' Closing the list without a choice added nothing.
        Assert.Equal({"barcodeQR", "barcodeDM", "barcodePDF", "barcode128"}, Elements(frm).Select(Function(b) b.Name))
        ' Each preview is decoded from the element's BackgroundImage, so the drawn symbol is
        ' checked, not only the element's text.
        Dim gs As String = ChrW(29)
        Assert.Equal("10TRIAL" & gs & "21TESTING", Decode(Named(frm, "barcodeQR").BackgroundImage, ZXing.BarcodeFormat.QR_CODE))
        Assert.Equal(ChrW(232) & "10COBA" & gs & "21TESTING", Decode(Named(frm, "barcodeDM").BackgroundImage, ZXing.BarcodeFormat.DATA_MATRIX))
        Assert.Equal("10TRIAL" & gs & "21TESTING", Decode(Named(frm, "barcodePDF").BackgroundImage, ZXing.BarcodeFormat.PDF_417))
        Assert.Equal("1899300849004A3", Decode(Named(frm, "barcode128").BackgroundImage, ZXing.BarcodeFormat.CODE_128))
        ' The Data Matrix writer forces a square symbol, and the element takes that shape.
        Assert.Equal(Named(frm, "barcodeDM").Width, Named(frm, "barcodeDM").Height)
    End Sub

    <Fact>
    Sub LogoButtonAddsTheLogoFile()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Click(frm, "Button8")
        Assert.Equal(New Size(100, 100), Named(frm, "logo").BackgroundImage.Size)
    End Sub

    <Fact>
    Sub LineButtonsAddLines()
        NewDataFolder()
        Dim frm = OpenDesigner()
        ' Button4 adds a vertical line and Button5 a horizontal one, each 3 pixels thick and 200
        ' long.
        Click(frm, "Button4")
        Click(frm, "Button5")
        Assert.Equal(New Size(3, 200), Named(frm, "linevertical").Size)
        Assert.Equal(New Size(200, 3), Named(frm, "linehorizontal").Size)
    End Sub

    <Fact>
    Sub MouseSelectsDragsWithSnappingAndResizes()
        NewDataFolder()
        Dim frm = OpenDesigner()
        ' All three are 75 by 23. A plain press selects only a; Ctrl-presses toggle, so c is added
        ' and removed again, leaving a and b.
        Dim a = Label(frm, 0, 0), b = Label(frm, 200, 100), c = Label(frm, 47, 200)
        Press(a)
        Assert.Equal({a}, Selected(frm))
        Press(b, ctrl:=True)
        Press(c, ctrl:=True)
        Press(c, ctrl:=True)
        Assert.Equal(2, Selected(frm).Count)
        Assert.DoesNotContain(c, Selected(frm))

        ' Both move; a comes within 5 pixels of c's left edge and snaps to it.
        Drag(At(a), 44, 30)
        ' The drag takes a to (44, 30); 44 is 3 from c's left edge at 47, so a snaps to 47, and b
        ' moves by the same snapped offset, from (200, 100) to (247, 130).
        Assert.Equal({New Point(47, 30), New Point(247, 130)}, {a.Location, b.Location})
        ' A press that moves less than 10 pixels moves nothing.
        Drag(At(a), 6, 6)
        Assert.Equal(New Point(47, 30), a.Location)

        ' The right edge resizes.
        Drag(At(a, 33), 30, 0)
        Assert.Equal(New Size(105, 23), a.Size)

        Press(frm.Panel1)
        Assert.Empty(Selected(frm))
        Key(frm, Keys.A Or Keys.Control)
        Assert.Equal(3, Selected(frm).Count)
    End Sub

    <Fact>
    Sub QRAndDataMatrixStaySquare()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Dim qr As Button = frm.NewBarcode("barcodeQR"), dm As Button = frm.NewBarcode("barcodeDM")
        dm.Left = 200
        frm.setPosTag(dm)
        Dim lb = Label(frm, 0, 200, 120, 30)
        ' The corner takes the larger move, an edge takes both sides.
        Press(qr)
        ' The press point is 71 of 75 on both axes, the bottom-right corner, so a drag of 30
        ' across and 10 down grows both sides by the larger 30, from 75 to 105. dm is pressed on
        ' its bottom edge, and 20 down makes it 95 by 95.
        Drag(At(qr, qr.Width \ 2 - 3, qr.Height \ 2 - 3), 30, 10)
        Assert.Equal(New Size(105, 105), qr.Size)
        Press(dm)
        Drag(At(dm, 0, dm.Height \ 2 - 3), 0, 20)
        Assert.Equal(New Size(95, 95), dm.Size)

        Press(qr)
        Press(lb, ctrl:=True)
        Click(frm, "btSameWidth")
        ' lb, pressed last, is the reference: the QR code takes its width of 120 and, staying
        ' square, a height of 120 too, not lb's 30.
        Assert.Equal(New Size(120, 120), qr.Size)
    End Sub

    <Fact>
    Sub ArrowKeysNudgeTheSelection()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Dim a = Label(frm, 10, 10), b = Label(frm, 100, 100), c = Label(frm, 200, 10)
        Press(a)
        Press(b, ctrl:=True)
        ' Each key nudges 1 pixel: net 2 right and 1 up, so a goes from (10, 10) to (12, 9) and b
        ' from (100, 100) to (102, 99); unselected c stays.
        For Each k In {Keys.Left, Keys.Up, Keys.Up, Keys.Right, Keys.Right, Keys.Right, Keys.Down}
            Key(frm, k)
        Next
        Assert.Equal({New Point(12, 9), New Point(102, 99), New Point(200, 10)}, {a.Location, b.Location, c.Location})
    End Sub

    <Fact>
    Sub TextAlignmentSetsTheSelection()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Dim a = Label(frm, 10, 10), b = Label(frm, 100, 100)
        Press(a)
        For Each bt In {"btLeft", "btRight", "btCenter", "btRight"}
            Click(frm, bt)
        Next
        Assert.Equal({ContentAlignment.MiddleRight, ContentAlignment.MiddleCenter}, {a.TextAlign, b.TextAlign})
    End Sub

    <Fact>
    Sub LocationAlignmentFollowsTheElementPressedLast()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Dim a = Label(frm, 10, 10), b = Label(frm, 200, 100, 100, 40)
        Press(a)
        Press(b, ctrl:=True)
        Dim got As New List(Of Point)
        For Each bt In {"btLeftLoc", "btRightLoc", "btCenterVerticalLoc", "btTopLoc", "btBottomLoc", "btCenterHorizontalLoc"}
            Click(frm, bt)
            got.Add(a.Location)
        Next
        ' With b at 200 to 300 across and 100 to 140 down, a (75 by 23) gets X 200, then 300 - 75
        ' = 225, then 200 + (100 - 75) \ 2 = 212; then Y 100, then 140 - 23 = 117, then 100 + (40
        ' - 23) \ 2 = 108. Each button moves one axis only.
        Assert.Equal({200, 225, 212, 212, 212, 212}, got.Select(Function(p) p.X))
        Assert.Equal({10, 10, 10, 100, 117, 108}, got.Select(Function(p) p.Y))
        Assert.Equal(New Rectangle(200, 100, 100, 40), b.Bounds)
    End Sub

    <Fact>
    Sub SameWidthAndHeightFollowTheElementPressedLast()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Dim a = Label(frm, 10, 10), b = Label(frm, 200, 100, 100, 40)
        Press(a)
        Press(b, ctrl:=True)
        Click(frm, "btSameWidth")
        Assert.Equal(New Size(100, 23), a.Size)
        Click(frm, "btSameHeight")
        Assert.Equal(New Size(100, 40), a.Size)
    End Sub

    <Fact>
    Sub SpacingEqualKeepsTheFirstAndLast()
        NewDataFolder()
        Dim frm = OpenDesigner()
        ' Centres at 10, 40 and 100 across, 20, 200 and 50 down.
        Dim a = Label(frm, 0, 0, 20, 40), b = Label(frm, 30, 180, 20, 40), c = Label(frm, 90, 30, 20, 40)
        Key(frm, Keys.A Or Keys.Control)
        Click(frm, "btHorizontalSpacingEqual")
        ' Elements are ordered by centre: across a (10), b (40), c (100), so b's centre goes to
        ' 55, left 45; down a (20), c (50), b (200), so c's centre goes to 110, top 90, while the
        ' outer ones stay.
        Assert.Equal({0, 45, 90}, {a.Left, b.Left, c.Left})
        Click(frm, "btVerticalSpacingEqual")
        Assert.Equal({0, 180, 90}, {a.Top, b.Top, c.Top})
    End Sub

    <Fact>
    Sub CopyAndDelete()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Dim a = Label(frm, 10, 10), b = Label(frm, 100, 100)
        a.Text = "A"
        Press(a)
        Click(frm, "Button1")
        Dim copy = Selected(frm).Single()
        ' Button1 copies the selection 20 pixels right and down, to (30, 30), selects only the
        ' copy and sets a's border back to 0; Ctrl+V adds one more 20 further on, at (50, 50).
        Assert.Equal({"A", "30,30"}, {copy.Text, copy.Left & "," & copy.Top})
        Assert.Equal(0, a.FlatAppearance.BorderSize)
        Key(frm, Keys.V Or Keys.Control)
        Assert.Equal(New Point(50, 50), Selected(frm).Single().Location)
        Assert.Equal(4, Elements(frm).Count)

        Click(frm, "Button2")
        Assert.Equal(3, Elements(frm).Count)
        Key(frm, Keys.A Or Keys.Control)
        Key(frm, Keys.Delete)
        Assert.Empty(Elements(frm))
    End Sub

    <Fact>
    Sub FontSetAndAutoChangeTextElementsOnly()
        NewDataFolder()
        Dim frm = OpenDesigner()
        Dim a = Label(frm, 10, 10, 75, 40), b = Label(frm, 100, 100, 75, 40)
        Dim qr As Button = frm.NewBarcode("barcodeQR")
        Dim qrFont = qr.Font
        qr.Left = 200
        frm.setPosTag(qr)
        ' b, pressed last, carries DejaVu Serif 20; the OK answer keeps the font the dialog starts
        ' with.
        b.Font = New Font("DejaVu Serif", 20)
        Press(a)
        Press(qr, ctrl:=True)
        Press(b, ctrl:=True)
        ' The dialog starts with the font of the element pressed last, which is first in the panel.
        Using Answer(Sub(f) AllControls(f).OfType(Of Button).First(Function(x) x.Text = "OK").PerformClick())
            Click(frm, "btSetFont")
        End Using
        Assert.Equal(b.Font, a.Font)
        Assert.Equal(qrFont, qr.Font)

        ' Button7 brings both 75 by 40 text elements to size 20 and leaves the barcode's font as
        ' it was.
        Click(frm, "Button7")
        Assert.Equal({20.0F, 20.0F, qrFont.Size}, {a.Font.Size, b.Font.Size, qr.Font.Size})
    End Sub

    <Fact>
    Sub PageSettingSizesThePanel()
        NewDataFolder()
        Dim frm = OpenDesigner()
        frm.txPageWidth.Text = "10"
        frm.txPageHeight.Text = "5"
        ' Width 10 and height 5 give 394 by 197, and landscape swaps it; Pump waits 300 ms first,
        ' so the resize need not happen inside the setter.
        Pump(300)
        Assert.Equal(New Size(394, 197), frm.Panel1.Size)
        frm.ckLandScape.Checked = True
        Pump(300)
        Assert.Equal(New Size(197, 394), frm.Panel1.Size)
    End Sub

    <Fact>
    Sub RightClickSetsTextFromTheModesVariables()
        NewDataFolder()
        Dim lists As New List(Of String)
        Dim dn = OpenDesigner(True)
        Dim a = Label(dn, 10, 10)
        ' A double click on a row takes that variable.
        Using Answer(Sub(f)
                         Dim dlg = CType(f, PrinterDesignVariable)
                         Dim grid = dlg.DataGridView1
                         lists.Add(String.Join(" ", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value)))
                         ' Row 8, counted from 0 in the DN list asserted below, is #PAGE#;
                         ' OnMouseDoubleClick is protected, so it is raised by reflection after
                         ' CurrentCell picks the row.
                         grid.CurrentCell = grid.Rows(8).Cells(0)
                         GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
                     End Sub)
            Press(a, button:=3)
        End Using
        Assert.Equal("#PAGE#", a.Text)
        dn.Dispose()

        ' OK takes the free text.
        Dim frm = OpenDesigner()
        Dim b = Label(frm, 10, 10)
        Using Answer(Sub(f)
                         Dim dlg = CType(f, PrinterDesignVariable)
                         lists.Add(String.Join(" ", dlg.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value)))
                         dlg.txCustom.Text = "Free"
                         Click(dlg, "btOK")
                     End Sub)
            Press(b, button:=3)
        End Using
        Assert.Equal("Free", b.Text)
        ' lists holds each dialog's first column in opening order: eleven variables for DN mode,
        ' seven for label mode.
        Assert.Equal({"#DNNUMBER# #PTVNUMBER# #VENDORID# #VENDORDESC# #DRIVER# #DETAILDN# #DATE# #BARCODE# #PAGE# #PRINTEDBY# #BKOUT#",
                      "#KODE# #DESKRIPSI# #QTY# #BKTYPE# #DATE# #MACHINE# #BARCODE#"}, lists)
    End Sub

    <Fact>
    Sub SaveWritesTheLayoutThatOpensAgain()
        Dim dir = NewDataFolder()
        Dim frm = OpenDesigner()
        frm.txPageWidth.Text = "10"
        frm.txPageHeight.Text = "6"
        frm.ckLandScape.Checked = True
        Dim lb = Label(frm, 20, 30, 120, 40)
        lb.Text = "#KODE#"
        lb.Font = New Font("DejaVu Serif", 13, FontStyle.Italic)
        lb.TextAlign = ContentAlignment.MiddleLeft
        Click(frm, "Button5")
        Named(frm, "linehorizontal").Location = New Point(5, 150)
        Dim pdf As Button = frm.NewBarcode("barcodePDF")
        pdf.Text = "#BARCODE#"
        pdf.Location = New Point(60, 80)
        Using Answer(Sub(f) f.Close())
            Click(frm, "Button3")
        End Using
        Assert.True(File.Exists(Path.Combine(dir, "LabelFormat.xml")))

        Dim again = OpenDesigner()
        Assert.True(again.ckLandScape.Checked)
        Assert.Equal({"10", "6"}, {again.txPageWidth.Text, again.txPageHeight.Text})
        ' Each saved element must come back once under its Name with the same text, bounds and
        ' alignment.
        For Each el In Elements(frm)
            Dim found = Named(again, el.Name)
            Assert.Equal({el.Text, el.Bounds.ToString, el.TextAlign.ToString}, {found.Text, found.Bounds.ToString, found.TextAlign.ToString})
        Next
        Assert.Equal(lb.Font, Named(again, "").Font)
    End Sub
End Class
