Public Class Auswahl

    ' The frame polls the keyboard only while it is shown.
    Private Sub Auswahl_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Timer1.Enabled = Me.Visible
    End Sub

    ' Enter takes the picture, even while NifSkope has the focus. Other keys and the mouse buttons
    ' do nothing.
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Form1.getkeypress() <> Keys.Enter Then
            Exit Sub
        End If
        Dim Bereich As Rectangle = Me.RectangleToScreen(Me.ClientRectangle)
        Me.Hide()
        ' The viewer needs a moment to repaint the area that the frame covered.
        Application.DoEvents()
        Threading.Thread.Sleep(500)
        Dim Bild As New Bitmap(Bereich.Width, Bereich.Height)
        Dim gBild As Graphics = Graphics.FromImage(Bild)
        gBild.CopyFromScreen(Bereich.Location, Point.Empty, Bereich.Size)
        gBild.Dispose()
        ' The picture belongs to the selected entry, or after a command-line start, where none is
        ' selected, to the entry added at the end of the list.
        Dim Eintrag As String = Form1.ListBox2.SelectedItem
        If Eintrag = Nothing Then
            Eintrag = Form1.ListBox2.Items(Form1.ListBox2.Items.Count - 1)
        End If
        Bild.Save(Application.StartupPath + "/Bilder/" + Eintrag + ".jpg", Imaging.ImageFormat.Jpeg)
        If Not Form1.Prozess.HasExited Then
            Form1.Prozess.Kill()
        End If
        Form1.PictureBox1.Image = Bild
    End Sub
End Class
