<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarcodeList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btQR = New System.Windows.Forms.Button()
        Me.btDM = New System.Windows.Forms.Button()
        Me.btPDF = New System.Windows.Forms.Button()
        Me.bt128 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btQR
        '
        Me.btQR.Location = New System.Drawing.Point(12, 12)
        Me.btQR.Name = "btQR"
        Me.btQR.Size = New System.Drawing.Size(200, 40)
        Me.btQR.TabIndex = 0
        Me.btQR.Tag = "barcodeQR"
        Me.btQR.Text = "QR Code"
        Me.btQR.UseVisualStyleBackColor = True
        '
        'btDM
        '
        Me.btDM.Location = New System.Drawing.Point(12, 58)
        Me.btDM.Name = "btDM"
        Me.btDM.Size = New System.Drawing.Size(200, 40)
        Me.btDM.TabIndex = 1
        Me.btDM.Tag = "barcodeDM"
        Me.btDM.Text = "DataMatrix"
        Me.btDM.UseVisualStyleBackColor = True
        '
        'btPDF
        '
        Me.btPDF.Location = New System.Drawing.Point(12, 104)
        Me.btPDF.Name = "btPDF"
        Me.btPDF.Size = New System.Drawing.Size(200, 40)
        Me.btPDF.TabIndex = 2
        Me.btPDF.Tag = "barcodePDF"
        Me.btPDF.Text = "PDF417"
        Me.btPDF.UseVisualStyleBackColor = True
        '
        'bt128
        '
        Me.bt128.Location = New System.Drawing.Point(12, 150)
        Me.bt128.Name = "bt128"
        Me.bt128.Size = New System.Drawing.Size(200, 40)
        Me.bt128.TabIndex = 3
        Me.bt128.Tag = "barcode128"
        Me.bt128.Text = "Code 128"
        Me.bt128.UseVisualStyleBackColor = True
        '
        'BarcodeList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 202)
        Me.Controls.Add(Me.bt128)
        Me.Controls.Add(Me.btPDF)
        Me.Controls.Add(Me.btDM)
        Me.Controls.Add(Me.btQR)
        Me.Name = "BarcodeList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Barcode"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btQR As Button
    Friend WithEvents btDM As Button
    Friend WithEvents btPDF As Button
    Friend WithEvents bt128 As Button
End Class
