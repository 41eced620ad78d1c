''' <summary>
''' Dialog for choosing a value, either the first column of the current grid row or free text in
''' txCustom, which wins when it is not empty. Pilih sets Val and OK and then closes the form, so
''' callers read both afterward.
''' </summary>
Public Class PrinterDesignVariable
    Public Val As String = ""
    Public OK As Boolean = False
    Public pos As Short = 0
    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        Pilih()

    End Sub
    Sub Pilih()
        ' Y is -1 when no cell is current, which leaves Val as it was (empty at first).
        If (DataGridView1.CurrentCellAddress.Y > -1) Then
            Val = CStr(DataGridView1.Item(0, DataGridView1.CurrentCellAddress.Y).Value)
        End If
        If (txCustom.Text <> "") Then
            Val = txCustom.Text
        End If

        ' OK becomes True even if Val is still empty.
        OK = True
        Me.Close()
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        ' Clearing the custom text first means a double-click always takes the grid row's value.
        txCustom.Text = ""
        Pilih()
    End Sub
End Class
