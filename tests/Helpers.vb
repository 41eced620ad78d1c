''' <summary>
''' Opens the program's windows as the program joins them, in a folder of their own, and
''' answers the dialogs they open.
''' </summary>
Module Helpers
    ''' <summary>
    ''' The main window's data folder, a fresh copy of the shipped data files.
    ''' </summary>
    Function NewDataFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "peltero-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        For Each f In {"PrinterConfig.xml", "PrinterConfigDN.xml", "logo.png"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), Path.Combine(dir, f))
        Next
        Global.PelteRo.My.MyProject.Forms.Form1.strpath = dir
        Return dir
    End Function

    Function OpenDesigner(Optional modeDN As Boolean = False) As BarcodeDesign
        Dim frm As New BarcodeDesign
        frm.ModeDN = modeDN
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Sub Click(frm As Form, name As String)
        CType(frm.Controls.Find(name, True)(0), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Hands each modal window that opens while the timer runs to answer, once.
    ''' </summary>
    Function Answer(act As Action(Of Form)) As Timer
        Dim seen As New List(Of Form)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If f.Modal AndAlso Not seen.Contains(f) Then
                                        seen.Add(f)
                                        ' Posted, so that a dialog that the answer opens gets its own turn.
                                        f.BeginInvoke(act, f)
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    Function Elements(frm As BarcodeDesign) As List(Of Button)
        Return frm.Panel1.Controls.Cast(Of Button).ToList()
    End Function

    Function Selected(frm As BarcodeDesign) As List(Of Button)
        Return Elements(frm).Where(Function(b) b.FlatAppearance.BorderSize = 1).ToList()
    End Function

    Sub Pump(ms As Integer)
        Dim sw = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Runs xdotool on the test display, then lets the windows take its events.
    ''' </summary>
    Sub XDo(args As String)
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Pump(300)
    End Sub

    ''' <summary>
    ''' The screen point at (dx, dy) from the control's centre.
    ''' </summary>
    Function At(ctl As Control, Optional dx As Integer = 0, Optional dy As Integer = 0) As String
        Dim p = ctl.PointToScreen(New Point(ctl.Width \ 2 + dx, ctl.Height \ 2 + dy))
        Return p.X & " " & p.Y
    End Function

    ''' <summary>
    ''' A real mouse click on the element, with Ctrl held if asked.
    ''' </summary>
    Sub Press(ctl As Control, Optional ctrl As Boolean = False, Optional button As Integer = 1)
        If ctrl Then XDo("keydown ctrl")
        XDo("mousemove " & At(ctl) & " click " & button)
        If ctrl Then XDo("keyup ctrl")
    End Sub

    ''' <summary>
    ''' A real drag with the left button from one screen point by (dx, dy), in steps.
    ''' </summary>
    Sub Drag(from As String, dx As Integer, dy As Integer)
        XDo("mousemove " & from & " mousedown 1")
        Dim xy = from.Split(" "c).Select(AddressOf Integer.Parse).ToArray()
        For i = 1 To 5
            XDo("mousemove " & (xy(0) + dx * i \ 5) & " " & (xy(1) + dy * i \ 5))
        Next
        XDo("mouseup 1")
    End Sub

    ''' <summary>
    ''' A key as the form takes it. Mono's DoEvents, unlike its message loop, does not hand keys
    ''' to ProcessCmdKey, so the test does.
    ''' </summary>
    Sub Key(frm As Form, keyData As Keys)
        Dim args As Object() = {New Message(), keyData}
        GetType(BarcodeDesign).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, args)
    End Sub

    ''' <summary>
    ''' Closes the windows a test opened, the main window aside (it asks the password).
    ''' </summary>
    Sub CloseWindows()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not TypeOf f Is Form1 Then f.Dispose()
        Next
    End Sub
End Module
