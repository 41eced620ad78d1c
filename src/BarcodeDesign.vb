' Lays out labels, lines, a logo and barcodes as flat buttons on Panel1, saves that layout to XML
' and loads it back, and prints it. Each element's FlatAppearance.BorderSize records whether it is
' selected: 1 means selected, 0 means not, and 2 is used only briefly for fresh copies. Each
' element's Tag holds a one-row DataTable of X, Y, Width and Height, which is the starting point
' of the next drag. lb_MouseDown records the press point and the grabbed edge, then Timer1 polls
' the mouse through SetWindow to move or resize the selection until release, when the Tags are
' refreshed. Printing walks the same elements in PrintPage, and a #DETAILDN# label draws a
' dtDetailDN table over as many pages as it needs, with StartRow and PageNumber carrying state
' between pages.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports MW6.Barcode
Imports MW6.DataMatrix
Imports MW6.PDF417
Imports MW6.QRCode
Imports Newtonsoft.Json

Public Class BarcodeDesign
    ''' <summary>
    ''' Sets the font size in points to half the button's height and keeps the family and style. A
    ''' 23-pixel button gets 11.5, which the Int16 conversion rounds to 12.
    ''' </summary>
    Sub SetFont(ByVal lb As Button)
        Dim FontSize As Int16 = lb.Height / 2
        lb.Font = New Font(lb.Font.FontFamily.Name, FontSize, lb.Font.Style)
    End Sub

    ''' <summary>
    ''' Creates a text element: a borderless flat button at (0,0) on Panel1 with "New Text". Its
    ''' Name stays empty, and Load, the save button, PrintPage and the font buttons all use that
    ''' empty Name to recognise text elements.
    ''' </summary>
    Function NewLabel()
        Dim lb As Button
        lb = New Button
        lb.FlatStyle = Windows.Forms.FlatStyle.Flat
        lb.FlatAppearance.BorderSize = 0

        Panel1.Controls.Add(lb)
        AddHandler lb.MouseDown, AddressOf lb_MouseDown
        AddHandler lb.MouseUp, AddressOf lb_MouseUp

        '================================================

        lb.BackColor = Color.White
        lb.Show()
        SetFont(lb)
        lb.TextAlign = ContentAlignment.MiddleCenter

        lb.Left = 0
        lb.Top = 0
        lb.Text = "New Text"
        ' The Tag snapshot must exist before any drag, because SetWindow adds mouse deltas to its
        ' X and Y.
        setPosTag(lb)
        Return lb
    End Function


    ''' <summary>
    ''' Creates a line element whose gray bitmap is stretched over the button, so it stays a solid
    ''' bar at any size. Until the caller sets Name to linevertical or linehorizontal, it has the
    ''' empty Name of a text element.
    ''' </summary>
    Function NewLine()
        Dim line As Button
        line = New Button
        line.FlatStyle = Windows.Forms.FlatStyle.Flat
        line.FlatAppearance.BorderSize = 0

        ' The bitmap takes the button's default size at creation; Stretch makes it fill any later
        ' size.
        Dim img As New Bitmap(line.Width, line.Height, PixelFormat.Format32bppArgb)
        Dim g As Graphics
        g = Graphics.FromImage(img)
        g.Clear(Color.Gray)
        g.Dispose()
        line.BackgroundImage = img
        line.BackgroundImageLayout = ImageLayout.Stretch

        Panel1.Controls.Add(line)
        AddHandler line.MouseDown, AddressOf lb_MouseDown
        AddHandler line.MouseUp, AddressOf lb_MouseUp

        '================================================

        line.BackColor = Color.White
        line.Show()


        line.Left = 0
        line.Top = 0
        setPosTag(line)
        Return line
    End Function

    Private Sub btLabel_Click(sender As Object, e As EventArgs) Handles btLabel.Click
        NewLabel()
    End Sub
    ''' <summary>
    ''' Finishes a click. If nothing was dragged (gerak False) and Ctrl is up, every element is
    ''' deselected first. The clicked element is then selected, or deselected if it was already
    ''' selected and Ctrl is held. So Ctrl+click toggles one element, a plain click leaves it as the
    ''' only selection, and after a drag the group stays selected.
    ''' </summary>
    Private Sub lb_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If gerak = False Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                For Each lb In Panel1.Controls
                    lb.flatappearance.bordersize = 0
                Next
            End If
        End If
        If sender.flatappearance.bordersize = 1 Then
            If My.Computer.Keyboard.CtrlKeyDown Then
                sender.flatappearance.bordersize = 0
            End If
        Else
            sender.flatappearance.bordersize = 1
        End If
    End Sub
    ''' <summary>
    ''' obj is the element being dragged, and SetWindow clears it on release. LastObj keeps the last
    ''' pressed element and is the reference for the alignment and same-size buttons.
    ''' </summary>
    Dim obj, LastObj
    Private Sub lb_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Mono gives a clicked button no focus, so the keys would not reach ProcessCmdKey after a dialog.
        sender.Focus()
        obj = sender
        LastObj = sender
        gerak = False
        ' The grab band at each edge is 15% of the size, capped at 20 pixels. A width of 100 gives
        ' 15; a width of 200 gives 30, which is capped to 20.
        Dim bw As Int16 = ((obj.width * 15) / 100)
        If bw > 20 Then
            bw = 20
        End If
        Dim bh As Int16 = ((obj.height * 15) / 100)
        If bh > 20 Then
            bh = 20
        End If
        obj.bringtofront()
        ' The left and top tests run after the right and bottom ones and overwrite them. So
        ' corners resolve as: bottom-right "xy", top-left "xy2", bottom-left "x2" (its "y" is
        ' overwritten), top-right "y2". The right band alone gives "x" and the bottom band alone
        ' gives "y".
        If e.X > (obj.width - bw) Or e.Y > (obj.height - bh) Or e.X < bw Or e.Y < bh Then
            If e.X > (obj.width - bw) Then
                If e.Y > (obj.height - bh) Then
                    resizetipe = "xy"
                Else
                    resizetipe = "x"
                End If
            Else
                If e.Y > (obj.height - bh) Then
                    resizetipe = "y"
                End If
            End If
            If e.X < bw Then
                If e.Y < bh Then
                    resizetipe = "xy2"
                Else
                    resizetipe = "x2"
                End If
            Else
                If e.Y < bh Then
                    resizetipe = "y2"
                End If
            End If
            resizeMode = True
            ' Screen coordinates are stored so SetWindow can work out drag deltas from
            ' MousePosition without mouse-move events.
            minX = MousePosition.X
            minY = MousePosition.Y
        Else
            resizeMode = False
            minX = MousePosition.X
            minY = MousePosition.Y
        End If
        ' Refreshing the Tag here makes the element's position at the press the origin of the
        ' drag.
        setPosTag(obj)
        ' Without Ctrl, pressing an unselected element drops the rest of the selection, while
        ' pressing a selected one keeps the group so it can be dragged together. With Ctrl, only
        ' MouseUp changes the selection.
        If Not My.Computer.Keyboard.CtrlKeyDown Then
            If sender.flatappearance.bordersize = 0 Then
                For Each lb In Panel1.Controls
                    lb.flatappearance.bordersize = 0
                Next
            End If
            sender.flatappearance.bordersize = 1
        Else

        End If
        ' A right click opens the placeholder editor, whose grid lists the placeholders for the
        ' current mode (DN page or label). The element's text is replaced only when the dialog
        ' reports OK.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If TypeOf sender Is Button Then
                Dim FrmCustom As New PrinterDesignVariable
                Dim dtVariable As New DataTable
                dtVariable.Columns.Add("Variable")
                dtVariable.Columns.Add("Deskripsi")
                If ModeDN Then
                    dtVariable.Rows.Add("#DNNUMBER#", "DN Number")
                    dtVariable.Rows.Add("#PTVNUMBER#", "PTV Number")
                    dtVariable.Rows.Add("#VENDORID#", "Vendor ID")
                    dtVariable.Rows.Add("#VENDORDESC#", "Vendor Description")
                    dtVariable.Rows.Add("#DRIVER#", "Driver ID")
                    dtVariable.Rows.Add("#DETAILDN#", "Detail DN")
                    dtVariable.Rows.Add("#DATE#", "Date")
                    dtVariable.Rows.Add("#BARCODE#", "Barcode")
                    dtVariable.Rows.Add("#PAGE#", "Page Number")
                    dtVariable.Rows.Add("#PRINTEDBY#", "Printed By")
                    dtVariable.Rows.Add("#BKOUT#", "BK Description")
                Else
                    dtVariable.Rows.Add("#KODE#", "Kode")
                    dtVariable.Rows.Add("#DESKRIPSI#", "Deskripsi")
                    dtVariable.Rows.Add("#QTY#", "Qty")
                    dtVariable.Rows.Add("#BKTYPE#", "BK Type")
                    dtVariable.Rows.Add("#DATE#", "Date")
                    dtVariable.Rows.Add("#MACHINE#", "Machine No")
                    dtVariable.Rows.Add("#BARCODE#", "Barcode")
                End If
                FrmCustom.DataGridView1.DataSource = dtVariable
                ' The dialog starts with the element's current text so placeholders can be added
                ' to it.
                FrmCustom.txCustom.Text = sender.text
                FrmCustom.ShowDialog()
                If FrmCustom.OK Then
                    sender.text = FrmCustom.Val
                End If
                FrmCustom.Dispose()
            End If

        End If
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
    End Sub

    ''' <summary>
    ''' Stores the element's current bounds in Tag. SetWindow adds mouse deltas to these values
    ''' while dragging, so the Tag must be refreshed after any change made outside a drag, as the
    ''' nudge and alignment handlers do.
    ''' </summary>
    Sub setPosTag(ByRef obj)
        Dim dt As New DataTable
        dt.Columns.Add("X")
        dt.Columns.Add("Y")
        dt.Columns.Add("Width")
        dt.Columns.Add("Height")
        dt.Rows.Add(obj.left, obj.top, obj.width, obj.height)
        obj.tag = dt
    End Sub
    ''' <summary>
    ''' Drag state shared by lb_MouseDown, lb_MouseUp and SetWindow. resizetipe codes the grabbed
    ''' edge: "x" right, "y" bottom, "xy" bottom-right, "x2" left, "y2" top, "xy2" top-left. gerak
    ''' becomes True once a drag has moved, and MouseUp reads it.
    ''' </summary>
    Dim resizeMode As Boolean = False
    Dim minX As Int16 = 0
    Dim minY As Int16 = 0
    Dim resizetipe As String = ""
    Dim gerak As Boolean = False
    ''' <summary>
    ''' Load chooses confPath from ModeDN, so ModeDN must be set before the form loads. The save
    ''' button writes to the same path.
    ''' </summary>
    Dim confPath As String = ""
    Public ModeDN As Boolean = False
    ''' <summary>
    ''' Timer1 drives both page sizing and all dragging, polling the mouse state on each tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        SetWindow()
    End Sub
    ''' <summary>
    ''' Sizes Panel1 from the page fields, then applies any drag. A page value is multiplied by
    ''' 39.44, so 10 becomes 394.4 and the panel 394 pixels. In landscape the width goes to the
    ''' panel's height and the height to its width. Text that does not parse leaves the panel size
    ''' as it was.
    ''' </summary>
    Sub SetWindow()
        Try
            Dim pageWidth As Decimal = txPageWidth.Text
            pageWidth = pageWidth * 39.44
            If ckLandScape.Checked Then
                Panel1.Height = pageWidth
            Else
                Panel1.Width = pageWidth
            End If
        Catch ex As Exception

        End Try
        Try
            Dim pageHeight As Decimal = txPageHeight.Text
            pageHeight = pageHeight * 39.44
            If ckLandScape.Checked Then
                Panel1.Width = pageHeight
            Else
                Panel1.Height = pageHeight
            End If
        Catch ex As Exception

        End Try


        ' On release, the selected elements' Tags are refreshed so the next drag starts where they
        ' stopped. Clearing obj makes this happen once per release.
        If MouseButtons = Windows.Forms.MouseButtons.None Then
            If Not obj Is Nothing Then
                For Each ob In Panel1.Controls
                    If ob.flatappearance.bordersize = 1 Then
                        setPosTag(ob)
                    End If
                Next
                obj = Nothing
            End If
        End If
        If MouseButtons = Windows.Forms.MouseButtons.Left Then
            Try
                ' Resizing works from the Tag snapshot taken at the press plus the mouse delta
                ' since then. For left or top edges the opposite edge stays fixed: with X 50,
                ' Width 100 and a drag of -10, "x2" gives left 40 and width 110, keeping the right
                ' edge at 150.
                If resizeMode = True Then
                    Dim resizeX As Int16 = MousePosition.X - minX
                    Dim resizeY As Int16 = MousePosition.Y - minY
                    Dim BT As Button = obj
                    Dim OriSize As DataTable = obj.tag
                    ' Lines resize only along their length: vertical lines change height,
                    ' horizontal lines change width.
                    Select Case BT.Name
                        Case "linevertical"
                            obj.height = resizeY
                            If resizetipe = "y2" Then
                                obj.top = (MousePosition.Y - minY) + OriSize.Rows(0).Item("Y")
                                obj.height = (OriSize.Rows(0).Item("Y") - obj.top) + OriSize.Rows(0).Item("Height")
                            End If
                            If resizetipe = "y" Then
                                ' Bottom and right drags only add the delta, so a height of 40
                                ' dragged down 15 becomes 55.
                                obj.height = resizeY + OriSize.Rows(0).Item("Height")
                            End If
                        Case "linehorizontal"
                            If resizetipe = "x2" Then
                                obj.left = (MousePosition.X - minX) + OriSize.Rows(0).Item("X")
                                obj.width = (OriSize.Rows(0).Item("X") - obj.left) + OriSize.Rows(0).Item("Width")
                            End If
                            If resizetipe = "x" Then
                                obj.width = resizeX + OriSize.Rows(0).Item("Width")
                            End If
                        Case Else

                            ' For QR and DataMatrix elements the other side is set equal so they
                            ' stay square. Top or left is moved so the bottom or right edge stays
                            ' where it was.
                            If resizetipe = "x2" Then
                                Dim heightPlus As Decimal = (Int(OriSize.Rows(0).Item("Y"))) + (Int(OriSize.Rows(0).Item("Height")))
                                obj.left = (MousePosition.X - minX) + OriSize.Rows(0).Item("X")
                                obj.width = (OriSize.Rows(0).Item("X") - obj.left) + OriSize.Rows(0).Item("Width")
                                If BT.Name = "barcodeQR" Or BT.Name = "barcodeDM" Then
                                    obj.height = obj.width
                                    obj.top = heightPlus - obj.width
                                End If
                            End If
                            If resizetipe = "y2" Then
                                Dim widthPlus As Decimal = (Int(OriSize.Rows(0).Item("X"))) + (Int(OriSize.Rows(0).Item("Width")))
                                obj.top = (MousePosition.Y - minY) + OriSize.Rows(0).Item("Y")
                                obj.height = (OriSize.Rows(0).Item("Y") - obj.top) + OriSize.Rows(0).Item("Height")
                                If BT.Name = "barcodeQR" Or BT.Name = "barcodeDM" Then
                                    obj.width = obj.height
                                    obj.left = widthPlus - obj.height
                                End If
                            End If
                            ' A top-left drag moves both top and left while the bottom-right
                            ' corner (heightPlus, widthPlus) stays fixed. A square code then takes
                            ' the larger of the new width and height.
                            If resizetipe = "xy2" Then
                                Dim heightPlus As Decimal = (Int(OriSize.Rows(0).Item("Y"))) + (Int(OriSize.Rows(0).Item("Height")))
                                Dim widthPlus As Decimal = (Int(OriSize.Rows(0).Item("X"))) + (Int(OriSize.Rows(0).Item("Width")))
                                BT.top = (MousePosition.Y - minY) + OriSize.Rows(0).Item("Y")
                                BT.height = heightPlus - BT.top
                                BT.left = (MousePosition.X - minX) + OriSize.Rows(0).Item("X")
                                BT.width = widthPlus - BT.left
                                If BT.Name = "barcodeQR" Or BT.Name = "barcodeDM" Then
                                    If BT.width > BT.height Then
                                        BT.height = BT.width
                                        BT.top = heightPlus - BT.width
                                    Else
                                        BT.width = BT.height
                                        BT.left = widthPlus - BT.height
                                    End If
                                End If

                            End If
                            If resizetipe = "x" Then
                                obj.width = resizeX + OriSize.Rows(0).Item("Width")
                                If BT.Name = "barcodeQR" Or BT.Name = "barcodeDM" Then
                                    obj.height = obj.width
                                End If
                            End If
                            If resizetipe = "y" Then
                                obj.height = resizeY + OriSize.Rows(0).Item("Height")
                                If BT.Name = "barcodeQR" Or BT.Name = "barcodeDM" Then
                                    obj.width = obj.height
                                End If
                            End If
                            ' For square codes the larger delta wins and both sides become that
                            ' delta plus the original size. From 80×80 with deltas 10 and 4, both
                            ' sides become 90.
                            If resizetipe = "xy" Then
                                If BT.Name = "barcodeQR" Or BT.Name = "barcodeDM" Then
                                    If resizeX > resizeY Then
                                        obj.height = resizeX + OriSize.Rows(0).Item("Width")
                                        obj.width = resizeX + OriSize.Rows(0).Item("Width")
                                    Else
                                        obj.height = resizeY + OriSize.Rows(0).Item("Height")
                                        obj.width = resizeY + OriSize.Rows(0).Item("Height")
                                    End If
                                Else
                                    obj.width = resizeX + OriSize.Rows(0).Item("Width")
                                    obj.height = resizeY + OriSize.Rows(0).Item("Height")
                                End If
                            End If
                    End Select
                Else
                    ' Moving: every selected element moves by the same mouse delta from its own
                    ' Tag position, so a group keeps its layout.
                    If Not obj Is Nothing Then

                        Dim WidthPlus As Int16 = 0
                        Dim HeightPlus As Int16 = 0
                        Dim OriSize As DataTable = obj.tag
                        ' gerakX and gerakY are where the pressed element would land. Unselected
                        ' elements with the same Name within 5 pixels of that spot pull it into
                        ' line, with WidthPlus and HeightPlus as the correction: landing at 103
                        ' beside an element at 100 gives -3.
                        Dim gerakX As Int16 = (MousePosition.X - minX) + OriSize.Rows(0).Item("X")
                        Dim gerakY As Int16 = (MousePosition.Y - minY) + OriSize.Rows(0).Item("Y")
                        For Each ob In Panel1.Controls
                            If ob.flatappearance.bordersize = 0 And ob.name = obj.name Then
                                If Math.Abs(gerakX - ob.left) < 5 Then
                                    WidthPlus = ob.left - gerakX
                                End If
                                If Math.Abs(gerakY - ob.top) < 5 Then
                                    HeightPlus = ob.top - gerakY
                                End If
                            End If
                        Next
                        ' Within 10 pixels of the press point the correction cancels the motion on
                        ' that axis, so jitter during a click moves nothing. This also overrides
                        ' any snap on that axis.
                        If (Math.Abs((MousePosition.X - minX)) < 10) Then
                            WidthPlus = minX - MousePosition.X
                        End If
                        If (Math.Abs((MousePosition.Y - minY)) < 10) Then
                            HeightPlus = minY - MousePosition.Y
                        End If
                        For Each ob In Panel1.Controls
                            If ob.flatappearance.bordersize = 1 Then
                                Dim OriSize2 As DataTable = ob.tag
                                ' gerak is set once an element's current position differs from the
                                ' uncorrected target, which is the case after the mouse has moved.
                                If ob.left <> ((MousePosition.X - minX) + OriSize2.Rows(0).Item("X")) Or ob.top <> ((MousePosition.Y - minY) + OriSize2.Rows(0).Item("Y")) Then
                                    gerak = True
                                End If
                                ' The same correction is added to every selected element, so the
                                ' group moves as a block.
                                ob.left = ((MousePosition.X - minX) + OriSize2.Rows(0).Item("X")) + WidthPlus
                                ob.top = ((MousePosition.Y - minY) + OriSize2.Rows(0).Item("Y")) + HeightPlus
                            End If
                        Next
                    End If

                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Creates a logo element named "logo" from logo.png in Form1.strpath, stretched over the
    ''' button. The Bitmap constructor throws if the file is missing.
    ''' </summary>
    Function NewLogo()
        Dim lb As Button
        lb = New Button
        lb.FlatStyle = Windows.Forms.FlatStyle.Flat
        lb.FlatAppearance.BorderSize = 0

        Panel1.Controls.Add(lb)
        AddHandler lb.MouseDown, AddressOf lb_MouseDown
        AddHandler lb.MouseUp, AddressOf lb_MouseUp

        '================================================
        Dim bmp As New System.Drawing.Bitmap(IO.Path.Combine(Form1.strpath, "logo.png"))

        lb.BackgroundImage = bmp
        ' Makes the button square at its default width, so 75×23 becomes 75×75.
        lb.Height = lb.Width
        lb.BackgroundImageLayout = ImageLayout.Stretch
        lb.Name = "logo"
        lb.Show()
        lb.BackColor = Color.White

        setPosTag(lb)
        Return lb
    End Function
    ''' <summary>
    ''' Creates a barcode element named after tipe, with a sample image of that symbology as a
    ''' preview. When printed, the image is built from the element's text instead. QR and DataMatrix
    ''' start square. PDF417 doubles the default height and sets the width to twice that, so 75×23
    ''' becomes 92×46. An unknown tipe still gets that Name but no image.
    ''' </summary>
    Function NewBarcode(tipe As String)
        Dim lb As Button
        lb = New Button
        lb.FlatStyle = Windows.Forms.FlatStyle.Flat
        lb.FlatAppearance.BorderSize = 0

        Panel1.Controls.Add(lb)
        AddHandler lb.MouseDown, AddressOf lb_MouseDown
        AddHandler lb.MouseUp, AddressOf lb_MouseUp

        '================================================

        Select Case tipe
            Case "barcodeQR"
                ' The sample data is fixed; it only shows which symbology the element uses.
                lb.BackgroundImage = ImgQRCode("10TRIAL" & Convert.ToChar(29) & "21TESTING")
                lb.Height = lb.Width
            Case "barcodeDM"
                lb.BackgroundImage = ImgDMCode(Convert.ToChar(232) & "10COBA" & Convert.ToChar(29) & "21TESTING")
                lb.Height = lb.Width
            Case "barcodePDF"
                lb.BackgroundImage = ImgPDFCode("10TRIAL" & Convert.ToChar(29) & "21TESTING")
                lb.Height = lb.Height * 2
                lb.Width = lb.Height * 2
            Case "barcode128"
                lb.BackgroundImage = Img128Code("1899300849004A3")
            Case Else
        End Select

        lb.BackgroundImageLayout = ImageLayout.Stretch
        lb.Name = tipe
        lb.Show()
        lb.BackColor = Color.White

        setPosTag(lb)
        Return lb
    End Function
    ''' <summary>
    ''' Asks BarcodeList for a type; an empty Output means nothing was chosen.
    ''' </summary>
    Private Sub btBarcode_Click(sender As Object, e As EventArgs) Handles btBarcode.Click
        Dim FrmList As New BarcodeList
        FrmList.ShowDialog()
        If FrmList.Output <> "" Then
            NewBarcode(FrmList.Output)
        End If
    End Sub
    Private Sub lb_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Clicking empty panel area deselects every element.
    ''' </summary>
    Private Sub Panel1_Click(sender As Object, e As EventArgs) Handles Panel1.Click
        For Each lb In Panel1.Controls
            lb.flatappearance.bordersize = 0
        Next
    End Sub

    ''' <summary>
    ''' The text alignment buttons change only selected elements. The alignment is saved and mapped
    ''' to the printed StringFormat.
    ''' </summary>
    Private Sub btLeft_Click(sender As Object, e As EventArgs) Handles btLeft.Click
        For Each ob In Panel1.Controls
            If TypeOf (ob) Is Button Then
                If ob.flatappearance.bordersize = 1 Then
                    Dim bt As Button = ob
                    bt.TextAlign = ContentAlignment.MiddleLeft
                End If
            End If
        Next
    End Sub

    Private Sub btCenter_Click(sender As Object, e As EventArgs) Handles btCenter.Click

        For Each ob In Panel1.Controls
            If TypeOf (ob) Is Button Then
                If ob.flatappearance.bordersize = 1 Then
                    Dim bt As Button = ob
                    bt.TextAlign = ContentAlignment.MiddleCenter
                End If
            End If
        Next
    End Sub

    Private Sub btRight_Click(sender As Object, e As EventArgs) Handles btRight.Click
        For Each ob In Panel1.Controls
            If TypeOf (ob) Is Button Then
                If ob.flatappearance.bordersize = 1 Then
                    Dim bt As Button = ob
                    bt.TextAlign = ContentAlignment.MiddleRight
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The location buttons align every selected element to LastObj, the last element pressed. Each
    ''' Tag is refreshed so the next drag starts from the new spot.
    ''' </summary>
    Private Sub btLeftLoc_Click(sender As Object, e As EventArgs) Handles btLeftLoc.Click

        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                ob.left = LastObj.left
                setPosTag(ob)
            End If
        Next
    End Sub

    Private Sub btTopLoc_Click(sender As Object, e As EventArgs) Handles btTopLoc.Click

        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                ob.top = LastObj.top
                setPosTag(ob)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Bottom alignment makes bottoms equal: with LastObj at top 100 and height 50, an element 20
    ''' high goes to top 130.
    ''' </summary>
    Private Sub btBottomLoc_Click(sender As Object, e As EventArgs) Handles btBottomLoc.Click

        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                ob.top = LastObj.top + LastObj.height - ob.height
                setPosTag(ob)
            End If
        Next
    End Sub

    Private Sub btRightLoc_Click(sender As Object, e As EventArgs) Handles btRightLoc.Click

        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                ob.left = LastObj.left + LastObj.width - ob.width
                setPosTag(ob)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Centres share one vertical axis: with LastObj at left 100 and width 60, an element 20 wide
    ''' gets left 100 + 30 - 10 = 120.
    ''' </summary>
    Private Sub btCenterVerticalLoc_Click(sender As Object, e As EventArgs) Handles btCenterVerticalLoc.Click

        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                ob.left = LastObj.left + (LastObj.width / 2) - (ob.width / 2)
                setPosTag(ob)
            End If
        Next
    End Sub

    Private Sub btCenterHorizontalLoc_Click(sender As Object, e As EventArgs) Handles btCenterHorizontalLoc.Click
        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                ob.top = LastObj.top + (LastObj.height / 2) - (ob.height / 2)
                setPosTag(ob)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies LastObj's width; QR and DataMatrix also take it as height to stay square.
    ''' </summary>
    Private Sub btSameWidth_Click(sender As Object, e As EventArgs) Handles btSameWidth.Click
        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                ob.width = LastObj.width
                If ob.name = "barcodeQR" Or ob.Name = "barcodeDM" Then
                    ob.height = LastObj.width
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Arrow keys nudge selected elements one pixel, refresh their Tags and return True, so the key
    ''' is consumed rather than moving focus. Delete, Ctrl+V and Ctrl+A act first and then still
    ''' pass the key to the base class.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Up Then
            For Each ob In Panel1.Controls
                If ob.flatappearance.bordersize = 1 Then
                    ob.top -= 1
                    setPosTag(ob)
                End If
            Next
            Return True
        End If
        If keyData = Keys.Down Then
            For Each ob In Panel1.Controls
                If ob.flatappearance.bordersize = 1 Then
                    ob.top += 1
                    setPosTag(ob)
                End If
            Next
            Return True
        End If
        If keyData = Keys.Left Then
            For Each ob In Panel1.Controls
                If ob.flatappearance.bordersize = 1 Then
                    ob.left -= 1
                    setPosTag(ob)
                End If
            Next
            Return True
        End If
        If keyData = Keys.Right Then
            For Each ob In Panel1.Controls
                If ob.flatappearance.bordersize = 1 Then
                    ob.left += 1
                    setPosTag(ob)
                End If
            Next
            Return True
        End If
        If keyData = Keys.Delete Then
            DeleteBt()
        End If
        ' Keys.ToString on combined keys gives text such as "V, Control", and removing the spaces
        ' makes the comparison "V,Control". Ctrl+V duplicates the selection through CopyBt; the
        ' clipboard is not read.
        If keyData.ToString.Replace(" ", "") = "V,Control" Then
            CopyBt()
        End If
        If keyData.ToString.Replace(" ", "") = "A,Control" Then
            ' Ctrl+A marks every element on the panel as selected, lines and logo included.
            For Each ob In Panel1.Controls
                ob.flatappearance.bordersize = 1
            Next

        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Copies LastObj's height; QR and DataMatrix also take it as width to stay square.
    ''' </summary>
    Private Sub btSameHeight_Click(sender As Object, e As EventArgs) Handles btSameHeight.Click
        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                ob.height = LastObj.height
                If ob.name = "barcodeQR" Or ob.Name = "barcodeDM" Then
                    ob.width = LastObj.height
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Spreads selected elements evenly by their vertical centres between the topmost and
    ''' bottommost centre. With centres 10, 25 and 70 the spacing is 30, so the middle element moves
    ''' to centre 40 and the last stays at 70. The topmost element keeps its place.
    ''' </summary>
    Private Sub btVerticalSpacingEqual_Click(sender As Object, e As EventArgs) Handles btVerticalSpacingEqual.Click
        Dim firstObj As Int16 = 10000
        Dim lastPos As Int16 = 0
        Dim jumObj As Int16 = 0
        ' The arrays are used from index 1, with 0 left unused, and hold up to 100 elements.
        Dim arrayObj(100)
        Dim arrayObjPassed(100) As Boolean
        Dim posFirst As Int16 = 0
        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                jumObj += 1
                arrayObjPassed(jumObj) = True
                arrayObj(jumObj) = ob
                If firstObj > ob.top + (ob.height / 2) Then
                    firstObj = ob.top + (ob.height / 2)
                    posFirst = jumObj
                End If
                If lastPos < ob.top + (ob.height / 2) Then
                    lastPos = ob.top + (ob.height / 2)
                End If
            End If
        Next
        ' The topmost element is marked done before the loop so it is never moved, and positions
        ' are counted from its centre, posisiawal.
        arrayObjPassed(posFirst) = False
        Dim jumlahLoop As Int16 = 1
        Dim posisiawal As Int16 = firstObj

        ' With one element there is nothing to spread. With none, the search below finds nothing
        ' and nothing moves.
        If jumObj = 1 Then
            Exit Sub
        End If
        Dim Spasi As Decimal = (lastPos - firstObj) / (jumObj - 1)
' Each pass picks the remaining element with the smallest centre and puts its centre at posisiawal
' plus jumlahLoop spacings. This repeats until none is left, so the order by position is kept.
simpan:
        Dim adabaru As Boolean = False
        posFirst = 0
        firstObj = 10000
        Dim i As Int16
        For i = 1 To jumObj
            If arrayObjPassed(i) = True Then
                If firstObj > arrayObj(i).top + (arrayObj(i).height / 2) Then
                    firstObj = arrayObj(i).top + (arrayObj(i).height / 2)
                    posFirst = i
                    adabaru = True
                End If

            End If
        Next
        If adabaru = True Then
            arrayObjPassed(posFirst) = False
            ' Top is the target centre minus half the height.
            arrayObj(posFirst).top = (posisiawal + (jumlahLoop * Spasi)) - (arrayObj(posFirst).height / 2)
            setPosTag(arrayObj(posFirst))
            jumlahLoop += 1
            GoTo simpan
        End If
    End Sub

    ''' <summary>
    ''' Does the same along x, using horizontal centres (left plus half the width).
    ''' </summary>
    Private Sub btHorizontalSpacingEqual_Click(sender As Object, e As EventArgs) Handles btHorizontalSpacingEqual.Click
        Dim firstObj As Int16 = 10000
        Dim lastPos As Int16 = 0
        Dim jumObj As Int16 = 0
        Dim arrayObj(100)
        Dim arrayObjPassed(100) As Boolean
        Dim posFirst As Int16 = 0
        For Each ob In Panel1.Controls
            If ob.flatappearance.bordersize = 1 Then
                jumObj += 1
                arrayObjPassed(jumObj) = True
                arrayObj(jumObj) = ob
                If firstObj > ob.left + (ob.width / 2) Then
                    firstObj = ob.left + (ob.width / 2)
                    posFirst = jumObj
                End If
                If lastPos < ob.left + (ob.width / 2) Then
                    lastPos = ob.left + (ob.width / 2)
                End If
            End If
        Next
        arrayObjPassed(posFirst) = False
        Dim jumlahLoop As Int16 = 1
        Dim posisiawal As Int16 = firstObj

        If jumObj = 1 Then
            Exit Sub
        End If
        Dim Spasi As Decimal = (lastPos - firstObj) / (jumObj - 1)
simpan:
        Dim adabaru As Boolean = False
        posFirst = 0
        firstObj = 10000
        Dim i As Int16
        For i = 1 To jumObj
            If arrayObjPassed(i) = True Then
                If firstObj > arrayObj(i).left + (arrayObj(i).width / 2) Then
                    firstObj = arrayObj(i).left + (arrayObj(i).width / 2)
                    posFirst = i
                    adabaru = True
                End If

            End If
        Next
        If adabaru = True Then
            arrayObjPassed(posFirst) = False
            arrayObj(posFirst).left = (posisiawal + (jumlahLoop * Spasi)) - (arrayObj(posFirst).width / 2)
            setPosTag(arrayObj(posFirst))
            jumlahLoop += 1
            GoTo simpan
        End If
    End Sub
    Sub CopyBt()
        ' The loop walks a snapshot of the controls, because BringToFront moves each new copy to
        ' index 0 and would shift the originals still to come.
        For Each ob In New ArrayList(Panel1.Controls)
            Dim oT As Button = ob
            If oT.FlatAppearance.BorderSize = 1 Then
                Dim bN As Button
                ' Each copy is built by the matching factory so it gets the same kind of image.
                ' Barcodes keep their text; labels also keep font and alignment.
                Select Case oT.Name
                    Case "linevertical", "linehorizontal"
                        bN = NewLine()
                    Case "barcodeQR", "barcodeDM", "barcodePDF", "barcode128"
                        bN = NewBarcode(oT.Name)
                        bN.Text = ob.Text
                    Case Else
                        bN = NewLabel()
                        bN.Text = ob.Text
                        bN.Font = ob.Font
                        bN.TextAlign = ob.TextAlign
                End Select

                ' Name is copied after creation, so lines and barcodes keep their type for saving
                ' and printing.
                bN.Name = ob.Name
                ' Copies sit 20 pixels right of and below their originals, and the originals are
                ' deselected.
                bN.Left = ob.left + 20
                bN.Top = ob.top + 20
                bN.Width = ob.width
                bN.Height = ob.height
                ' New copies are marked with border 2. They become the selection once the loop
                ' finishes.
                bN.FlatAppearance.BorderSize = 2
                oT.FlatAppearance.BorderSize = 0
                setPosTag(bN)
                bN.BringToFront()
            End If
        Next
        For Each ob In Panel1.Controls
            If ob.FlatAppearance.BorderSize = 2 Then
                ob.FlatAppearance.BorderSize = 1
            End If
        Next

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        CopyBt()
    End Sub
    ''' <summary>
    ''' Disposes every selected element. Passes repeat until one finds no selected element, so all
    ''' of them are gone even though each disposal changes the collection being walked.
    ''' </summary>
    Sub DeleteBt()
        Dim lg As Boolean = True
        Do While (lg = True)
            lg = False
            For Each ob In Panel1.Controls
                If ob.flatappearance.bordersize = 1 Then
                    ob.dispose()
                    lg = True
                End If
            Next
        Loop

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DeleteBt()
    End Sub

    ''' <summary>
    ''' Loads the saved layout; ModeDN chooses the file and the window title. Each row of the first
    ''' table becomes one element by Type: "page" sets page size and landscape, "" makes a text
    ''' label, the line names make a 3-pixel line, the barcode names make a barcode and "logo" makes
    ''' the logo. Every row except the page row is then placed at its X and Y.
    ''' </summary>
    Private Sub BarcodeDesign_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ModeDN Then
            confPath = Form1.strpath & "\PageFormat.xml"
            Text = "Desain DN "
        Else
            confPath = Form1.strpath & "\LabelFormat.xml"
            Text = "Desain MB "
        End If

        If File.Exists(confPath) Then
            Dim ds As New DataSet
            Using xr As System.Xml.XmlReader = System.Xml.XmlReader.Create(confPath)
                ds.ReadXml(xr)
            End Using
            Dim lb As Object
            Dim n As Int16
            With ds.Tables(0)
                For n = 1 To .Rows.Count
                    With .Rows(n - 1)
                        ' Type "barcode" is rewritten in the row itself before the Select reads
                        ' it, so it loads as a QR element.
                        If .Item("Type") = "barcode" Then
                            .Item("Type") = "barcodeQR"
                        End If
                        Select Case .Item("Type")
                            Case "page"
                                txPageWidth.Text = .Item("X")
                                txPageHeight.Text = .Item("Y")
                                ' Any non-empty Alignment on the page row turns landscape on; the
                                ' save button writes "1".
                                If .Item("Alignment").ToString <> "" Then
                                    ckLandScape.Checked = True

                                End If
                                ' Called directly so the panel is sized before elements are
                                ' placed, without waiting for the timer.
                                SetWindow()
                            Case ""
                                lb = NewLabel()
                                Dim tLb As Button = lb
                                ' FontTipe holds the FontStyle as an integer; a missing or
                                ' non-numeric value leaves Regular.
                                Dim fsize As Single = .item("FontSize")
                                Dim FT As FontStyle = FontStyle.Regular
                                Try
                                    FT = Int(.item("FontTipe"))
                                Catch ex As Exception

                                End Try

                                ' The saved family is the text of FontFamily.ToString, of the form
                                ' "[FontFamily: Name=...]", so the wrapper is stripped to get the
                                ' name back.
                                lb.Font = New System.Drawing.Font(.item("FontFamily").ToString.Replace("[FontFamily: Name=", "").Replace("]", ""), fsize, FT)
                                lb.text = .item("Label")
                                Select Case .item("Alignment").ToString
                                    Case "Center"
                                        tLb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                                    Case "Right"
                                        tLb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                    Case "Left"
                                        tLb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                                End Select
                                ' The row's Width and Height replace the size NewLabel gave, and
                                ' the saved font has already replaced the one SetFont derived from
                                ' the default height.
                                lb.Width = .item("Width")
                                lb.Height = .item("Height")
                            Case "linevertical"
                                lb = NewLine()

                                lb.Name = "linevertical"
                                ' Line thickness is fixed at 3 pixels on load; only the length is
                                ' read from the row.
                                lb.Width = 3
                                lb.Height = .item("Height")
                            Case "linehorizontal"
                                lb = NewLine()

                                lb.Name = "linehorizontal"
                                lb.Width = .item("Width")
                                lb.Height = 3
                            Case "barcodeQR", "barcodeDM", "barcodePDF", "barcode128"
                                lb = NewBarcode(.Item("Type"))
                                lb.text = .item("Label")
                                lb.Width = .item("Width")
                                lb.Height = .item("Height")
                            Case "logo"
                                lb = NewLogo()
                                lb.text = .item("Label")
                                lb.Width = .item("Width")
                                lb.Height = .item("Height")
                        End Select
                        ' lb holds the element made from this row; the page row makes none.
                        If .item("Type") <> "page" Then
                            lb.left = .item("X")
                            lb.top = .item("Y")
                        End If
                    End With

                Next
            End With


            ' The factories stored Tags at (0,0) with default sizes before the row values were
            ' applied. Refreshing every Tag makes the first drag start from the loaded bounds.
            For Each ob In Panel1.Controls
                setPosTag(ob)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Saves the layout to confPath in the form Load reads. A "page" row comes first with width,
    ''' height and landscape flag, then one row per element in Panel1's order with its text, bounds,
    ''' Name as Type, font and alignment.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim ds As New DataSet
        ds.Tables.Add()
        ds.Tables(0).Columns.Add("Label")
        ds.Tables(0).Columns.Add("X")
        ds.Tables(0).Columns.Add("Y")
        ds.Tables(0).Columns.Add("Width")
        ds.Tables(0).Columns.Add("Height")
        ds.Tables(0).Columns.Add("Type")
        ds.Tables(0).Columns.Add("FontSize")
        ds.Tables(0).Columns.Add("FontFamily")
        ds.Tables(0).Columns.Add("FontTipe")
        ds.Tables(0).Columns.Add("Alignment")
        Dim dr As DataRow = ds.Tables(0).NewRow
        dr.Item("Type") = "page"
        dr.Item("X") = txPageWidth.Text
        dr.Item("Y") = txPageHeight.Text
        If ckLandScape.Checked Then
            dr.Item("Alignment") = "1"
        End If
        ds.Tables(0).Rows.Add(dr)
        For Each ob In Panel1.Controls
            dr = ds.Tables(0).NewRow
            dr.Item("Label") = ob.text
            dr.Item("X") = ob.left
            dr.Item("Y") = ob.top
            dr.Item("Width") = ob.width
            dr.Item("Height") = ob.height
            dr.Item("Type") = ob.name
            dr.Item("Fontsize") = ob.Font.Size
            Dim ob2 As Button = ob
            dr.Item("FontFamily") = ob2.Font.FontFamily.ToString
            ' The style is stored as an integer, which Load converts back to FontStyle.
            dr.Item("FontTipe") = Int(ob2.Font.Style)

            If ob2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter Then
                dr.Item("Alignment") = "Center"
            End If
            If ob2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft Then
                dr.Item("Alignment") = "Left"
            End If
            If ob2.TextAlign = System.Drawing.ContentAlignment.MiddleRight Then
                dr.Item("Alignment") = "Right"
            End If
            ds.Tables(0).Rows.Add(dr)
        Next
        ds.WriteXml(confPath)
        MsgBox("Done")
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim lb As Button
        lb = NewLine()
        lb.Name = "linevertical"
        lb.Width = 3
        lb.Height = 200
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim lb As Button
        lb = NewLine()
        lb.Name = "linehorizontal"
        lb.Height = 3
        lb.Width = 200
    End Sub
    ''' <summary>
    ''' Print_Report is declared WithEvents so Print_Report_PrintPage handles its pages.
    ''' tesPrintCount is the number of sample rows drawn when dtDetailDN is Nothing.
    ''' </summary>
    Friend WithEvents Print_Report As New Printing.PrintDocument
    Dim PrintPreviewDialog1 As New PrintPreviewDialog
    Dim tesPrintCount As Int16 = 3

    ''' <summary>
    ''' Prints the layout once. StartRow and PageNumber are reset so DrawDetailDN starts a new job.
    ''' The printer name comes from PrinterConfig.xml, or PrinterConfigDN.xml in DN mode; without
    ''' the file nothing prints. The paper size is the panel size, swapped in landscape.
    ''' </summary>
    Sub cetak()
        Dim FilePath As String = Form1.strpath & "\PrinterConfig.xml"
        If ModeDN Then
            FilePath = Form1.strpath & "\PrinterConfigDN.xml"
        End If
        StartRow = 1
        PageNumber = 1
        Dim ps As PageSettings
        ' ps is the document's own DefaultPageSettings object, so landscape and paper size set
        ' through it apply to the print. Setting ps to Nothing only drops the local reference.
        ps = Print_Report.DefaultPageSettings

        'INSERT PRINTER CONFIGURATION ----------------------------------------------------
        Dim ds As New DataSet
        If File.Exists(FilePath) Then
            Using xr As System.Xml.XmlReader = System.Xml.XmlReader.Create(FilePath)
                ds.ReadXml(xr)
            End Using
        Else
            MsgBox("Setting Barcode tidak ditemukan")
            Exit Sub
        End If
        With ds.Tables(0).Rows(0)
            ' The printer name is the first column of the first row of the first table.
            Print_Report.DefaultPageSettings.PrinterSettings.PrinterName = .Item(0)
        End With
        ' PaperSize takes hundredths of an inch, so the panel's pixel counts are used as that many
        ' hundredths.
        Dim rSize As New PaperSize("Custom Size", Panel1.Width, Panel1.Height)
        If ckLandScape.Checked Then
            rSize = New PaperSize("Custom Size", Panel1.Height, Panel1.Width)
            ps.Landscape = True

        Else
            ps.Landscape = False
        End If

        ps.PaperSize = rSize
        ps.PrinterSettings.Collate = False
        ps = Nothing
        ' On the machine with the name given here, the job goes to a preview dialog instead of the
        ' printer.
        If My.Computer.Name = "DEV-PC1.example" Then
            PrintPreviewDialog1.Document = Print_Report
            PrintPreviewDialog1.ShowDialog()
        Else
            Print_Report.Print()
        End If
    End Sub

    ''' <summary>
    ''' Test print. In DN mode the number of sample rows is asked for, with 3 as the default, and an
    ''' empty answer cancels. demoDouble forces a page break after the first row, so a test with
    ''' several rows also shows a second page.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If ModeDN Then
            Dim count As String = InputBox("Masukkan Jumlah Row utk Test Print", "Row Count", 3)
            If count = "" Then
                Exit Sub
            End If
            tesPrintCount = count
        End If
        demoDouble = True
        cetak()
    End Sub
    ''' <summary>
    ''' dtDetailDN is set by the caller before printing. When it is Nothing, the table draws
    ''' tesPrintCount numbered rows. StartRow and PageNumber carry the next row and page between
    ''' PrintPage calls, and PageTotal is worked out on the first page.
    ''' </summary>
    Public dtDetailDN As DataTable
    Public StartRow As Int16 = 1
    Public PageNumber As Int16 = 1
    Dim demoDouble As Boolean = False
    Dim PageTotal As Int16 = 0
    ''' <summary>
    ''' Draws "Page N of T" centred in the rectangle of every element whose text is exactly
    ''' "#PAGE#". DrawDetailDN calls it once per page after the table.
    ''' </summary>
    Sub DrawPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        For Each ob In Panel1.Controls
            If ob.text = "#PAGE#" Then

                Dim btPage As Button = ob
                Dim rec = New System.Drawing.Rectangle(btPage.Left, btPage.Top, btPage.Width, btPage.Height)
                Dim strF = New StringFormat(StringFormatFlags.NoClip)
                strF.Alignment = StringAlignment.Center
                strF.LineAlignment = StringAlignment.Center
                e.Graphics.DrawString("Page " + PageNumber.ToString + " of " + PageTotal.ToString, New Font(btPage.Font.FontFamily, btPage.Font.Size, btPage.Font.Style), Brushes.Black, TextRect(rec), strF)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The rectangle of printed text. Mono's GDI+ places printed text in points, not in the page's
    ''' hundredths of an inch, and clips it to the rectangle in page units, so there the rectangle
    ''' is scaled to points and the text is drawn with NoClip.
    ''' </summary>
    Function TextRect(rec As Rectangle) As RectangleF
        ' Type.GetType finds no Mono.Runtime type on other runtimes, so the rectangle passes
        ' through unchanged. Under Mono, a 100×50 rectangle at (10,20) becomes 72×36 at
        ' (7.2,14.4).
        If Type.GetType("Mono.Runtime") Is Nothing Then
            Return rec
        End If
        Return New RectangleF(rec.X * 0.72F, rec.Y * 0.72F, rec.Width * 0.72F, rec.Height * 0.72F)
    End Function

    ''' <summary>
    ''' Draws the detail table into rec and decides paging. The element text after #DETAILDN# is
    ''' JSON with HeaderHeight, RowHeight, Margin, HeaderSize, RowSize and column widths C1, C2 and
    ''' so on; line breaks are removed before parsing. An empty setting draws only a frame.
    ''' </summary>
    Sub DrawDetailDN(ByVal rec As System.Drawing.Rectangle, ByVal setting As String, ByVal e As System.Drawing.Printing.PrintPageEventArgs, fontD As Font)
        setting = setting.Replace("#DETAILDN#", "").Replace(vbCr, "").Replace(vbLf, "")
        If setting = "" Then
            e.Graphics.DrawRectangle(Pens.Black, rec)
            Exit Sub
        End If

        Dim js As Object = JsonConvert.DeserializeObject(setting)

        ' Without dtDetailDN, reading Columns throws and the count stays 100, the top index of
        ' wCol. Likewise, the row count falls back to tesPrintCount.
        Dim jumC As Int16 = 100
        Try
            jumC = dtDetailDN.Columns.Count
        Catch ex As Exception

        End Try
        Dim jumR As Int16 = tesPrintCount
        Try
            jumR = dtDetailDN.Rows.Count
        Catch ex As Exception

        End Try

        ' These five keys are read outside any Try, while a missing column key only ends the
        ' column loop.
        Dim HeaderHeight As Int16 = js("HeaderHeight")
        Dim RowHeight As Int16 = js("RowHeight")
        Dim cellMargin As Int16 = js("Margin")
        Dim HeaderSize As Int16 = js("HeaderSize")
        Dim RowSize As Int16 = js("RowSize")
        Dim X As Int16 = rec.Left
        Dim Y As Int16 = rec.Top
        Dim wCol(100) As Int16
        Dim Col As Int16 = 1
        Dim BorderSize As Int16 = 2
        ' Columns stop at the first missing or zero C key, or at the table's column count. jumC is
        ' cut to the columns drawn, so the rows use the same count. Header cells are drawn side by
        ' side from rec.Left.
        For Col = 1 To jumC
            wCol(Col) = 100
            Try
                wCol(Col) = js("C" & Col.ToString)
            Catch ex As Exception
                jumC = Col - 1
                Exit For
            End Try
            If wCol(Col) = 0 Then
                jumC = Col - 1
                Exit For
            End If

            Dim rekL As New Rectangle(X, Y, wCol(Col), HeaderHeight)
            Using pen As New Pen(Brushes.Black, BorderSize)
                e.Graphics.DrawRectangle(pen, rekL)
            End Using
            ' Header text is the column name in upper case, with three names replaced by longer
            ' headings; without a table it is "COL n".
            Dim Hdd As String = "COL " & Col.ToString
            Try
                Hdd = dtDetailDN.Columns(Col - 1).ColumnName.ToUpper
                Select Case UCase(Hdd)
                    Case "DESKRIPSI"
                        Hdd = "MATERIAL DESCRIPTION"
                    Case "NUMBER"
                        Hdd = "MATERIAL NUMBER"
                    Case "QTY"
                        Hdd = "QUANTITY"
                End Select
            Catch ex As Exception

            End Try

            Dim strF2 = New StringFormat(StringFormatFlags.NoClip)
            strF2.Alignment = StringAlignment.Center
            strF2.LineAlignment = StringAlignment.Center
            Using fnt As New Font(fontD.FontFamily, HeaderSize, fontD.Style)
                e.Graphics.DrawString(Hdd, fnt, Brushes.Black, TextRect(rekL), strF2)
            End Using

            X = rekL.Right
        Next
        X = rec.Left
        Y = Y + HeaderHeight

        Dim i As Int16
        ' Rows resume at StartRow, which the previous page set. Without a table the first cell
        ' shows the row number and the others show "[---]".
        For i = StartRow To jumR

            For Col = 1 To jumC
                Dim strIsi As String = "[---]"
                If Not dtDetailDN Is Nothing Then
                    Try
                        strIsi = dtDetailDN.Rows(i - 1)(Col - 1).ToString
                    Catch ex As Exception

                    End Try
                Else
                    If Col = 1 Then
                        strIsi = i
                    End If
                End If

                Dim rek As New Rectangle(X, Y, wCol(Col), RowHeight)
                Using pen As New Pen(Brushes.Black, BorderSize)
                    e.Graphics.DrawRectangle(pen, rek)
                End Using

                Dim strF2 = New StringFormat(StringFormatFlags.NoClip)
                If Col = 1 Then
                    strF2.Alignment = StringAlignment.Center
                Else
                    strF2.Alignment = StringAlignment.Near
                End If
                strF2.LineAlignment = StringAlignment.Center
                ' Text sits inside the cell, inset by Margin on each side, and the next cell
                ' starts after that margin. With X 10, width 100 and margin 5, text spans 15 to
                ' 105 and the next X is 110.
                rek = New Rectangle(X + cellMargin, Y, wCol(Col) - (cellMargin * 2), RowHeight)
                Using fnt As New Font(fontD.FontFamily, RowSize, fontD.Style)
                    e.Graphics.DrawString(strIsi, fnt, Brushes.Black, TextRect(rek), strF2)
                End Using
                X = rek.Right + cellMargin
            Next
            X = rec.Left
            ' The next row starts back at rec.Left, one row lower.
            Y = Y + RowHeight
            ' A page ends when one more row would cross the bottom of the table rectangle, or
            ' after the first row of a test print, unless no row is left. Setting HasMorePages
            ' makes PrintPage run again, so every static element is drawn on each page.
            If (Y + RowHeight > rec.Bottom Or demoDouble = True) And i < jumR Then
                demoDouble = False
                e.HasMorePages = True
                If StartRow = 1 Then
                    ' The total is taken only on the first page: its i rows, then the rest at the
                    ' rows that fit a page, which a test print's early break leaves out of i. With
                    ' 25 rows and 10 per page, 1 + 15 \ 10 = 2 with remainder 5, giving 3 pages.
                    Dim perPage As Int16 = Math.Max(1, (rec.Height - HeaderHeight) \ Math.Max(1, RowHeight))
                    PageTotal = 1 + (jumR - i) \ perPage
                    If (jumR - i) Mod perPage > 0 Then
                        PageTotal += 1
                    End If
                End If

                DrawPage(e)
                StartRow = i + 1
                PageNumber += 1
                Exit Sub
            End If
        Next

        ' Reached when every remaining row fit. On the first page the loop has left i at jumR + 1,
        ' so jumR \ i is 0 and the remainder jumR makes the total 1. With no rows, both values are
        ' 0.
        If StartRow = 1 Then
            PageTotal = jumR \ i
            If jumR Mod i > 0 Then
                PageTotal += 1
            End If
        End If

        DrawPage(e)
        ' Reset so the next print job starts from the first row and page 1.
        StartRow = 1
        PageNumber = 1
    End Sub
    ''' <summary>
    ''' Draws one printed page from the panel elements at their panel positions. Text elements
    ''' (empty Name) use their font and alignment, except that a #DETAILDN# text becomes the table
    ''' and a "#PAGE#" text is left to DrawPage. Barcodes are generated from the element's text and
    ''' skipped when it is empty. All elements are drawn again on each page that DrawDetailDN asks
    ''' for.
    ''' </summary>
    Private Sub Print_Report_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Print_Report.PrintPage

        For Each ob In Panel1.Controls
            Dim rek As New Rectangle(ob.left, ob.top, ob.width, ob.height)
            Dim strF2 = New StringFormat(StringFormatFlags.NoClip)
            ' Alignments other than the three middle ones keep the default near, top format.
            If ob.TextAlign = System.Drawing.ContentAlignment.MiddleCenter Then
                strF2.Alignment = StringAlignment.Center
                strF2.LineAlignment = StringAlignment.Center
            End If
            If ob.TextAlign = System.Drawing.ContentAlignment.MiddleLeft Then
                strF2.Alignment = StringAlignment.Near
                strF2.LineAlignment = StringAlignment.Center
            End If
            If ob.TextAlign = System.Drawing.ContentAlignment.MiddleRight Then
                strF2.Alignment = StringAlignment.Far
                strF2.LineAlignment = StringAlignment.Center
            End If
            ' The element's Name chooses how it is drawn; a Name not listed draws nothing.
            Select Case ob.name
                Case ""
                    Dim bt As Button = ob
                    If ob.text.ToString.Contains("#DETAILDN#") Then
                        DrawDetailDN(rek, ob.text.ToString, e, bt.Font)
                    Else
                        If ob.text.ToString <> "#PAGE#" Then


                            e.Graphics.DrawString(ob.text, New Font(bt.Font.FontFamily, bt.Font.Size, bt.Font.Style), Brushes.Black, TextRect(rek), strF2)
                        End If

                    End If

                Case "logo"
                    Dim myImage2 As Bitmap
                    ' The logo is reloaded from file for each page and disposed after drawing.
                    myImage2 = New Bitmap(IO.Path.Combine(Form1.strpath, "logo.png"))
                    e.Graphics.DrawImage(myImage2, rek)
                    myImage2.Dispose()
                Case "barcodeQR"
                    If ob.text <> "" Then
                        e.Graphics.DrawImage(ImgQRCode(ob.text), rek)
                    End If
                Case "barcodeDM"
                    If ob.text <> "" Then

                        ' The data gets the same leading character that the preview sample uses.
                        Dim img As Image = ImgDMCode(Convert.ToChar(232) + ob.text)
                        e.Graphics.DrawImage(img, rek)
                    End If
                Case "barcodePDF"
                    If ob.text <> "" Then
                        e.Graphics.DrawImage(ImgPDFCode(ob.text), rek)
                    End If
                Case "barcode128"
                    If ob.text <> "" Then
                        e.Graphics.DrawImage(Img128Code(ob.text), rek)
                    End If
                Case "linevertical", "linehorizontal"
                    ' Lines print as solid black rectangles of the element's size, whatever their
                    ' gray on screen.
                    e.Graphics.FillRectangle(Brushes.Black, rek)
            End Select

        Next
    End Sub
    ''' <summary>
    ''' Renders a QR image: the encoder is given the data, asked for its natural size and set to it,
    ''' then saved as BMP into a memory stream that Image.FromStream reads. The stream is left open
    ''' because an Image read with FromStream needs its stream while in use. The other three image
    ''' functions follow the same steps.
    ''' </summary>
    Function ImgQRCode(ByVal Data As String) As Image
        Dim X1, Y1, X2, Y2 As Long
        Dim Bm As QRCodeNet = New QRCodeNet
        Bm.Data = Data
        Bm.GetActualRC(X1, Y1)
        Bm.GetActualSize(True, Nothing, X2, Y2)
        Bm.SetSize(X2, Y2)
        Dim sm As New MemoryStream
        Bm.SaveAsMemory(sm, System.Drawing.Imaging.ImageFormat.Bmp)
        Return System.Drawing.Image.FromStream(sm)
    End Function
    ''' <summary>
    ''' Code 128 image, with the human-readable text turned off.
    ''' </summary>
    Function Img128Code(ByVal Data As String) As Image
        Dim X1, Y1 As Long
        Dim Bm As BarcodeNet = New BarcodeNet
        Bm.SymbologyType = enumSymbologyType.BarcodeType_CODE128
        Bm.Data = Data
        Bm.GetActualSize(True, Nothing, X1, Y1)
        Bm.SetSize(X1, Y1)
        Bm.ShowText = False
        Dim sm As New MemoryStream
        Bm.SaveAsMemory(sm, System.Drawing.Imaging.ImageFormat.Bmp)
        Return System.Drawing.Image.FromStream(sm)
    End Function
    ''' <summary>
    ''' DataMatrix image; callers add the leading character themselves.
    ''' </summary>
    Function ImgDMCode(ByVal Data As String) As Image
        Dim X1, Y1, X2, Y2 As Long
        Dim Bm As DataMatrixNet = New DataMatrixNet
        Bm.Data = Data

        Bm.GetActualRC(X1, Y1)
        Bm.GetActualSize(True, Nothing, X2, Y2)
        Bm.SetSize(X2, Y2)
        Dim sm As New MemoryStream
        Bm.SaveAsMemory(sm, System.Drawing.Imaging.ImageFormat.Bmp)
        Return System.Drawing.Image.FromStream(sm)
    End Function
    ''' <summary>
    ''' PDF417 image, built like the others.
    ''' </summary>
    Function ImgPDFCode(ByVal Data As String) As Image
        Dim X1, Y1, X2, Y2 As Long
        Dim Bm As PDF417Net = New PDF417Net

        Bm.Data = Data
        Bm.GetActualRC(X1, Y1)
        Bm.GetActualSize(True, Nothing, X2, Y2)
        Bm.SetSize(X2, Y2)
        Dim sm As New MemoryStream
        Bm.SaveAsMemory(sm, System.Drawing.Imaging.ImageFormat.Bmp)
        Return System.Drawing.Image.FromStream(sm)
    End Function

    ''' <summary>
    ''' Opens a font dialog seeded with the first selected element's font; cancelling changes
    ''' nothing. The chosen font then goes to every selected text element, and lines, logo and
    ''' barcodes are skipped by their Name.
    ''' </summary>
    Private Sub btSetFont_Click(sender As Object, e As EventArgs) Handles btSetFont.Click
        Dim FM As New FontDialog
        For Each ob In Panel1.Controls
            If TypeOf (ob) Is Button Then
                If ob.FlatAppearance.BorderSize = 1 Then
                    FM.Font = ob.Font
                    If FM.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Exit For
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Next
        For Each ob In Panel1.Controls
            If TypeOf (ob) Is Button Then
                Dim bt As Button = ob
                If bt.FlatAppearance.BorderSize = 1 Then
                    If bt.Name = "" Then
                        bt.Font = FM.Font
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sizes the font of each selected text element to half its height through SetFont.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        For Each ob In Panel1.Controls
            If TypeOf (ob) Is Button Then
                Dim bt As Button = ob
                If bt.FlatAppearance.BorderSize = 1 Then
                    If bt.Name = "" Then
                        SetFont(bt)
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        NewLogo()
    End Sub


End Class
