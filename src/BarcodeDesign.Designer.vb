<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BarcodeDesign
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btLabel = New System.Windows.Forms.Button()
        Me.btBarcode = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btCenter = New System.Windows.Forms.Button()
        Me.btLeft = New System.Windows.Forms.Button()
        Me.btRight = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btSameHeight = New System.Windows.Forms.Button()
        Me.btSameWidth = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btHorizontalSpacingEqual = New System.Windows.Forms.Button()
        Me.btVerticalSpacingEqual = New System.Windows.Forms.Button()
        Me.btCenterHorizontalLoc = New System.Windows.Forms.Button()
        Me.btBottomLoc = New System.Windows.Forms.Button()
        Me.btTopLoc = New System.Windows.Forms.Button()
        Me.btRightLoc = New System.Windows.Forms.Button()
        Me.btCenterVerticalLoc = New System.Windows.Forms.Button()
        Me.btLeftLoc = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txPageHeight = New System.Windows.Forms.TextBox()
        Me.txPageWidth = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btSetFont = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ckLandScape = New System.Windows.Forms.CheckBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btLabel
        '
        Me.btLabel.Location = New System.Drawing.Point(12, 12)
        Me.btLabel.Name = "btLabel"
        Me.btLabel.Size = New System.Drawing.Size(62, 51)
        Me.btLabel.TabIndex = 0
        Me.btLabel.Text = "Label"
        Me.btLabel.UseVisualStyleBackColor = True
        '
        'btBarcode
        '
        Me.btBarcode.Location = New System.Drawing.Point(80, 11)
        Me.btBarcode.Name = "btBarcode"
        Me.btBarcode.Size = New System.Drawing.Size(77, 51)
        Me.btBarcode.TabIndex = 1
        Me.btBarcode.Text = "Barcode"
        Me.btBarcode.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(12, 171)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(692, 380)
        Me.Panel1.TabIndex = 2
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'btCenter
        '
        Me.btCenter.Location = New System.Drawing.Point(106, 21)
        Me.btCenter.Name = "btCenter"
        Me.btCenter.Size = New System.Drawing.Size(71, 29)
        Me.btCenter.TabIndex = 3
        Me.btCenter.Text = "Center"
        Me.btCenter.UseVisualStyleBackColor = True
        '
        'btLeft
        '
        Me.btLeft.Location = New System.Drawing.Point(29, 21)
        Me.btLeft.Name = "btLeft"
        Me.btLeft.Size = New System.Drawing.Size(71, 29)
        Me.btLeft.TabIndex = 4
        Me.btLeft.Text = "Left"
        Me.btLeft.UseVisualStyleBackColor = True
        '
        'btRight
        '
        Me.btRight.Location = New System.Drawing.Point(183, 21)
        Me.btRight.Name = "btRight"
        Me.btRight.Size = New System.Drawing.Size(71, 29)
        Me.btRight.TabIndex = 5
        Me.btRight.Text = "Right"
        Me.btRight.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btRight)
        Me.GroupBox1.Controls.Add(Me.btCenter)
        Me.GroupBox1.Controls.Add(Me.btLeft)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 86)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(280, 61)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Text Alignment"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.btSameHeight)
        Me.GroupBox2.Controls.Add(Me.btSameWidth)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.btHorizontalSpacingEqual)
        Me.GroupBox2.Controls.Add(Me.btVerticalSpacingEqual)
        Me.GroupBox2.Controls.Add(Me.btCenterHorizontalLoc)
        Me.GroupBox2.Controls.Add(Me.btBottomLoc)
        Me.GroupBox2.Controls.Add(Me.btTopLoc)
        Me.GroupBox2.Controls.Add(Me.btRightLoc)
        Me.GroupBox2.Controls.Add(Me.btCenterVerticalLoc)
        Me.GroupBox2.Controls.Add(Me.btLeftLoc)
        Me.GroupBox2.Location = New System.Drawing.Point(619, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(566, 135)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Location Alignment"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(159, 22)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(71, 29)
        Me.Button3.TabIndex = 14
        Me.Button3.Text = "Save"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(13, 92)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(71, 29)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "Delete"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btSameHeight
        '
        Me.btSameHeight.Location = New System.Drawing.Point(360, 70)
        Me.btSameHeight.Name = "btSameHeight"
        Me.btSameHeight.Size = New System.Drawing.Size(74, 47)
        Me.btSameHeight.TabIndex = 12
        Me.btSameHeight.Text = "Same Height"
        Me.btSameHeight.UseVisualStyleBackColor = True
        '
        'btSameWidth
        '
        Me.btSameWidth.Location = New System.Drawing.Point(360, 22)
        Me.btSameWidth.Name = "btSameWidth"
        Me.btSameWidth.Size = New System.Drawing.Size(74, 47)
        Me.btSameWidth.TabIndex = 11
        Me.btSameWidth.Text = "Same Width"
        Me.btSameWidth.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(13, 22)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(71, 29)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Copy"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btHorizontalSpacingEqual
        '
        Me.btHorizontalSpacingEqual.Location = New System.Drawing.Point(440, 70)
        Me.btHorizontalSpacingEqual.Name = "btHorizontalSpacingEqual"
        Me.btHorizontalSpacingEqual.Size = New System.Drawing.Size(111, 47)
        Me.btHorizontalSpacingEqual.TabIndex = 10
        Me.btHorizontalSpacingEqual.Text = "Horizontal Spacing Equal"
        Me.btHorizontalSpacingEqual.UseVisualStyleBackColor = True
        '
        'btVerticalSpacingEqual
        '
        Me.btVerticalSpacingEqual.Location = New System.Drawing.Point(440, 21)
        Me.btVerticalSpacingEqual.Name = "btVerticalSpacingEqual"
        Me.btVerticalSpacingEqual.Size = New System.Drawing.Size(111, 47)
        Me.btVerticalSpacingEqual.TabIndex = 9
        Me.btVerticalSpacingEqual.Text = "Vertical Spacing Equal"
        Me.btVerticalSpacingEqual.UseVisualStyleBackColor = True
        '
        'btCenterHorizontalLoc
        '
        Me.btCenterHorizontalLoc.Location = New System.Drawing.Point(260, 56)
        Me.btCenterHorizontalLoc.Name = "btCenterHorizontalLoc"
        Me.btCenterHorizontalLoc.Size = New System.Drawing.Size(71, 29)
        Me.btCenterHorizontalLoc.TabIndex = 8
        Me.btCenterHorizontalLoc.Text = "Center"
        Me.btCenterHorizontalLoc.UseVisualStyleBackColor = True
        '
        'btBottomLoc
        '
        Me.btBottomLoc.Location = New System.Drawing.Point(260, 91)
        Me.btBottomLoc.Name = "btBottomLoc"
        Me.btBottomLoc.Size = New System.Drawing.Size(71, 29)
        Me.btBottomLoc.TabIndex = 7
        Me.btBottomLoc.Text = "Bottom"
        Me.btBottomLoc.UseVisualStyleBackColor = True
        '
        'btTopLoc
        '
        Me.btTopLoc.Location = New System.Drawing.Point(260, 21)
        Me.btTopLoc.Name = "btTopLoc"
        Me.btTopLoc.Size = New System.Drawing.Size(71, 29)
        Me.btTopLoc.TabIndex = 6
        Me.btTopLoc.Text = "Top"
        Me.btTopLoc.UseVisualStyleBackColor = True
        '
        'btRightLoc
        '
        Me.btRightLoc.Location = New System.Drawing.Point(159, 56)
        Me.btRightLoc.Name = "btRightLoc"
        Me.btRightLoc.Size = New System.Drawing.Size(71, 29)
        Me.btRightLoc.TabIndex = 5
        Me.btRightLoc.Text = "Right"
        Me.btRightLoc.UseVisualStyleBackColor = True
        '
        'btCenterVerticalLoc
        '
        Me.btCenterVerticalLoc.Location = New System.Drawing.Point(90, 56)
        Me.btCenterVerticalLoc.Name = "btCenterVerticalLoc"
        Me.btCenterVerticalLoc.Size = New System.Drawing.Size(63, 30)
        Me.btCenterVerticalLoc.TabIndex = 3
        Me.btCenterVerticalLoc.Text = "Center"
        Me.btCenterVerticalLoc.UseVisualStyleBackColor = True
        '
        'btLeftLoc
        '
        Me.btLeftLoc.Location = New System.Drawing.Point(13, 57)
        Me.btLeftLoc.Name = "btLeftLoc"
        Me.btLeftLoc.Size = New System.Drawing.Size(71, 29)
        Me.btLeftLoc.TabIndex = 4
        Me.btLeftLoc.Text = "Left"
        Me.btLeftLoc.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(301, 11)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(88, 51)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "Vertical Line"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(395, 12)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(88, 51)
        Me.Button5.TabIndex = 9
        Me.Button5.Text = "Horizontal Line"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(516, 12)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(88, 51)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "Tes Print"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txPageHeight)
        Me.GroupBox3.Controls.Add(Me.txPageWidth)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(463, 69)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(150, 88)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Page Setting"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(111, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 17)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "cm"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(111, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "cm"
        '
        'txPageHeight
        '
        Me.txPageHeight.Location = New System.Drawing.Point(65, 53)
        Me.txPageHeight.Name = "txPageHeight"
        Me.txPageHeight.Size = New System.Drawing.Size(44, 22)
        Me.txPageHeight.TabIndex = 3
        Me.txPageHeight.Text = "7"
        Me.txPageHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txPageWidth
        '
        Me.txPageWidth.Location = New System.Drawing.Point(65, 28)
        Me.txPageWidth.Name = "txPageWidth"
        Me.txPageWidth.Size = New System.Drawing.Size(44, 22)
        Me.txPageWidth.TabIndex = 2
        Me.txPageWidth.Text = "12"
        Me.txPageWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Height"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Width"
        '
        'btSetFont
        '
        Me.btSetFont.Location = New System.Drawing.Point(10, 21)
        Me.btSetFont.Name = "btSetFont"
        Me.btSetFont.Size = New System.Drawing.Size(66, 29)
        Me.btSetFont.TabIndex = 6
        Me.btSetFont.Text = "Set"
        Me.btSetFont.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(82, 21)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(66, 29)
        Me.Button7.TabIndex = 12
        Me.Button7.Text = "Auto"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button7)
        Me.GroupBox4.Controls.Add(Me.btSetFont)
        Me.GroupBox4.Location = New System.Drawing.Point(298, 86)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(159, 61)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Font"
        '
        'ckLandScape
        '
        Me.ckLandScape.AutoSize = True
        Me.ckLandScape.Location = New System.Drawing.Point(355, 68)
        Me.ckLandScape.Name = "ckLandScape"
        Me.ckLandScape.Size = New System.Drawing.Size(102, 21)
        Me.ckLandScape.TabIndex = 13
        Me.ckLandScape.Text = "LandScape"
        Me.ckLandScape.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(163, 11)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(77, 51)
        Me.Button8.TabIndex = 14
        Me.Button8.Text = "Logo"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'BarcodeDesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1197, 653)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.ckLandScape)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btBarcode)
        Me.Controls.Add(Me.btLabel)
        Me.Name = "BarcodeDesign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "BarcodeDesign v0.6"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btLabel As Button
    Friend WithEvents btBarcode As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents btCenter As Button
    Friend WithEvents btLeft As Button
    Friend WithEvents btRight As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btRightLoc As Button
    Friend WithEvents btCenterVerticalLoc As Button
    Friend WithEvents btLeftLoc As Button
    Friend WithEvents btCenterHorizontalLoc As Button
    Friend WithEvents btBottomLoc As Button
    Friend WithEvents btTopLoc As Button
    Friend WithEvents btSameHeight As Button
    Friend WithEvents btSameWidth As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents btHorizontalSpacingEqual As Button
    Friend WithEvents btVerticalSpacingEqual As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txPageHeight As TextBox
    Friend WithEvents txPageWidth As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btSetFont As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ckLandScape As CheckBox
    Friend WithEvents Button8 As Button
End Class
