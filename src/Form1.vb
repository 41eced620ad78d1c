Public Class Form1
    ''' <summary>
    ''' The folder of the program's data files: the layouts, the printer configs and logo.png.
    ''' </summary>
    Public strpath As String = Application.StartupPath

    Private Sub btDesainMB_Click(sender As Object, e As EventArgs) Handles btDesainMB.Click
        Dim FrmDesign As New BarcodeDesign
        FrmDesign.Show()
    End Sub

    Private Sub btDesainDN_Click(sender As Object, e As EventArgs) Handles btDesainDN.Click
        Dim FrmDesign As New BarcodeDesign
        FrmDesign.ModeDN = True
        FrmDesign.Show()
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a confirmed password closes the main window.
        Dim FrmPassword As New Password
        FrmPassword.ShowDialog()
        If Not FrmPassword.OK Then
            e.Cancel = True
        End If
    End Sub
End Class
