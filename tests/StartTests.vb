''' <summary>
''' The main window, and the Password dialog.
''' </summary>
Public Class StartTests
    Implements IDisposable

    Sub Dispose() Implements IDisposable.Dispose
        CloseWindows()
    End Sub

    <Fact>
    Sub MainWindowOpensBothDesignersAndClosesOnlyWithThePassword()
        ' My.Forms gives the same Form1 instance whose strpath NewDataFolder sets, so the
        ' designers opened from it read the fresh folder.
        Dim main As Form1 = Global.PelteRo.My.MyProject.Forms.Form1
        NewDataFolder()
        main.Show()
        Click(main, "btDesainMB")
        Click(main, "btDesainDN")
        Dim designs = Application.OpenForms.OfType(Of BarcodeDesign).ToList()
        Assert.Equal({"Desain MB ", "Desain DN "}, designs.Select(Function(d) d.Text))
        ' The designers open in the order clicked, btDesainMB without DN mode and btDesainDN with
        ' it.
        Assert.Equal({False, True}, designs.Select(Function(d) d.ModeDN))

        ' The Password dialog closed without a match keeps the main window open.
        Using Answer(Sub(f) f.Close())
            main.Close()
        End Using
        Assert.False(main.IsDisposed)
        ' "close" confirmed with Button1 lets FormClosing go on, so the window closes and is
        ' disposed.
        Using Answer(Sub(f)
                         CType(f, Password).txPassword.Text = "close"
                         Click(f, "Button1")
                     End Sub)
            main.Close()
        End Using
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Sub PasswordMatchesInAnyCaseAndRefusesAnythingElse()
        Dim frm As New Password
        Dim messages = 0
        Dim typed = {"wrong", "ClOsE"}
        ' The first answer is refused with a message, the second accepted with Enter.
        Using Answer(Sub(f)
                         ' Answer hands each new modal window over once: the Password dialog, then
                         ' the message for the wrong entry, which is closed before the second text
                         ' is typed and Enter is sent through the protected OnKeyPress by
                         ' reflection.
                         If TypeOf f Is Password Then
                             frm.txPassword.Text = typed(0)
                             Click(frm, "Button1")
                         Else
                             messages += 1
                             f.Close()
                             frm.txPassword.Text = typed(1)
                             GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.txPassword, {New KeyPressEventArgs(ControlChars.Cr)})
                         End If
                     End Sub)
            frm.ShowDialog()
        End Using
        Assert.Equal(1, messages)
        Assert.True(frm.OK)
    End Sub
End Class
