Public Class PrintTests
    <Fact>
    Sub TesPrintLabelMode()
        NewDataFolder()
        Dim frm = OpenDesigner()
        For Each p In {New Point(0, 0), New Point(90, 120), New Point(10, 10), New Point(0, 50), New Point(50, 0), New Point(200, 0), New Point(0, 120)}
            Dim lb As Button = frm.NewLabel()
            lb.Location = p
            lb.Text = "T" & p.X & "_" & p.Y
        Next
        frm.cetak()
    End Sub
End Class
