<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.btDesainMB = New System.Windows.Forms.Button()
        Me.btDesainDN = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btDesainMB
        '
        Me.btDesainMB.Location = New System.Drawing.Point(12, 12)
        Me.btDesainMB.Name = "btDesainMB"
        Me.btDesainMB.Size = New System.Drawing.Size(160, 51)
        Me.btDesainMB.TabIndex = 0
        Me.btDesainMB.Text = "Desain MB"
        Me.btDesainMB.UseVisualStyleBackColor = True
        '
        'btDesainDN
        '
        Me.btDesainDN.Location = New System.Drawing.Point(178, 12)
        Me.btDesainDN.Name = "btDesainDN"
        Me.btDesainDN.Size = New System.Drawing.Size(160, 51)
        Me.btDesainDN.TabIndex = 1
        Me.btDesainDN.Text = "Desain DN"
        Me.btDesainDN.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 75)
        Me.Controls.Add(Me.btDesainDN)
        Me.Controls.Add(Me.btDesainMB)
        Me.Name = "Form1"
        Me.Text = "PelteRo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btDesainMB As Button
    Friend WithEvents btDesainDN As Button
End Class
