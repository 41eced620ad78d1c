''' <summary>
''' Dialog that compares the typed text with the public password field; callers read OK after it
''' closes, and OK stays False if the form is closed without a match.
''' </summary>
Public Class Password
    Public OK As Boolean = False
    Public password As String = "close"
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Both sides are upper-cased, so letter case never causes a mismatch.
        If txPassword.Text.ToUpper = password.ToUpper Then
            OK = True
            Me.Close()
        Else
            MsgBox("Password Invalid")
        End If
    End Sub

    Private Sub txPassword_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txPassword.KeyPress

        If e.KeyChar = ControlChars.Cr Then
            ' Marking Enter as handled keeps it out of the text box; the check that follows
            ' repeats Button1_Click.
            e.Handled = True
            If txPassword.Text.ToUpper = password.ToUpper Then
                OK = True
                Me.Close()
            Else
                MsgBox("Password Invalid")
            End If
        End If
    End Sub

    Private Sub txPassword_TextChanged(sender As Object, e As EventArgs) Handles txPassword.TextChanged

    End Sub
End Class
