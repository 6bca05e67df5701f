Imports System.IO
Imports WindowsApplication1.My.MyProject

' The preview that Auswahl takes from the viewer, and the icon made from it.
Public Class VorschauTests
    Implements IDisposable

    ''' <summary>
    ''' Because the forms are disposed, Forms.Form1 and Forms.Auswahl are new instances in the next
    ''' test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Aufraeumen()
    End Sub

    <Fact>
    Public Sub AuswahlZeigtGespeicherteVorschau()
        Vorbereiten()
        Forms.Form1.Show()
        Vorschau("stuhl.nif")
        Forms.Form1.ListBox2.Items.Add("stuhl.nif")
        Forms.Form1.ListBox2.SelectedIndex = 0
        ' The size 100x50 is that of the picture written by Vorschau, so the preview was loaded
        ' from Bilder.
        Assert.Equal(New Size(100, 50), Forms.Form1.PictureBox1.Image.Size)
    End Sub

    ' Without a preview the viewer opens the entry's copy, and Enter, held while the viewer has the
    ' focus, takes the part of the screen that the Auswahl frame covers.
    <Fact>
    Public Sub EnterNimmtDieVorschauAusDemBetrachter()
        Vorbereiten()
        Forms.Form1.Show()
        File.Copy(Modell("alter stuhl.nif"), Path.Combine(NifBilder, "alter stuhl.nif"))
        Forms.Form1.ListBox2.Items.Add("alter stuhl.nif")
        Using Meldungen As New Antworten()
            Forms.Form1.ListBox2.SelectedIndex = 0
            Assert.Equal({"Keine Vorschau gefunden"}, Meldungen.Texte)
        End Using
        Assert.True(Warten(Function() Fenster("NifSkope - alter stuhl.nif")))
        Assert.True(Forms.Auswahl.Visible)
        ' This pumps messages for one second with no condition, giving the viewer time to open and
        ' paint.
        Warten(Function() False, 1)
        ' Timer1 sees Enter only if the key is down during a tick, so the key is held while
        ' messages are pumped, for at most 0.3 seconds or until the frame hides.
        X("xdotool", "keydown Return")
        Warten(Function() Not Forms.Auswahl.Visible, 0.3)
        X("xdotool", "keyup Return")
        ' Timer1_Tick ends the viewer only after it has saved the picture, so the exit means that
        ' the file exists.
        Assert.True(Warten(Function() Forms.Form1.Prozess.HasExited))
        Using Bild As New Bitmap(Path.Combine(Ordner, "Bilder/alter stuhl.nif.jpg"))
            ' The capture covers RectangleToScreen(ClientRectangle), so the picture is exactly the
            ' frame's client size.
            Assert.Equal(Forms.Auswahl.ClientSize, Bild.Size)
            ' The viewer's dark background, with its light text in the middle.
            Assert.True(Bild.GetPixel(5, 5).GetBrightness() < 0.25)
            ' The whole middle row is searched for a bright pixel, which finds the centred text
            ' wherever the font places it.
            Assert.Contains(Enumerable.Range(0, Bild.Width).Select(Function(x) Bild.GetPixel(x, Bild.Height \ 2)), Function(p) p.GetBrightness() > 0.75)
        End Using
        Assert.Equal(Forms.Auswahl.ClientSize, Forms.Form1.PictureBox1.Image.Size)
    End Sub

    <Fact>
    Public Sub DoppelklickOeffnetDenBetrachter()
        Vorbereiten()
        Forms.Form1.Show()
        Vorschau("stuhl.nif")
        File.Copy(Modell("stuhl.nif"), Path.Combine(NifBilder, "stuhl.nif"))
        Forms.Form1.ListBox2.Items.Add("stuhl.nif")
        Forms.Form1.ListBox2.SelectedIndex = 0
        ' The working directory is moved away from the program's folder, and the viewer must still
        ' open.
        Environment.CurrentDirectory = Path.GetTempPath()
        ' OnMouseDoubleClick is protected, so it is called through reflection with two clicks at
        ' (10,10).
        GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forms.Form1.ListBox2, {New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0)})
        ' A double-click clears the picture and shows the frame even though a preview exists.
        Assert.Null(Forms.Form1.PictureBox1.Image)
        Assert.True(Forms.Auswahl.Visible)
        Assert.True(Warten(Function() Fenster("NifSkope - stuhl.nif")))
    End Sub

    <Fact>
    Public Sub IconInDerGewaehltenGroesse()
        Vorbereiten()
        Forms.Form1.Show()
        Vorschau("stuhl.nif")
        Forms.Form1.ListBox2.Items.Add("stuhl.nif")
        Forms.Form1.Button1.PerformClick()
        ' With no entry selected, Button1 does not open the settings.
        Assert.False(Forms.Form1.TabControl1.Visible)
        Forms.Form1.ListBox2.SelectedIndex = 0
        For Each Groesse In {32, 64, 500}
            Forms.Form1.Button1.PerformClick()
            Assert.True(Forms.Form1.TabControl1.Visible)
            Forms.Form1.RadioButton1.Checked = Groesse = 32
            Forms.Form1.RadioButton2.Checked = Groesse = 64
            Forms.Form1.RadioButton3.Checked = Groesse = 500
            Forms.Form1.TextBox1.Text = "800"
            Assert.Equal(" = 800x800", Forms.Form1.Label1.Text)
            Forms.Form1.Button2.PerformClick()
            Assert.False(Forms.Form1.TabControl1.Visible)
            Using Icon As New Bitmap(Path.Combine(Ordner, "Icons", "stuhl.nif-" & Groesse & "x" & Groesse & ".ico"))
                Assert.Equal(New Size(Groesse, Groesse), Icon.Size)
                ' For a size of 32 the test reads (4,16) in the black half, which must be fully
                ' transparent, and (28,16) in the white half, which must be plain white.
                Assert.Equal(0, Icon.GetPixel(Groesse \ 8, Groesse \ 2).A)
                Assert.Equal(Color.White.ToArgb(), Icon.GetPixel(Groesse * 7 \ 8, Groesse \ 2).ToArgb())
            End Using
        Next
        ' The typed 800 does not last: after the save the box holds 500, the size of the checked
        ' button.
        Assert.Equal("500", Forms.Form1.TextBox1.Text)

        Using Meldungen As New Antworten()
            For Each Eingabe In {"abc", "0"}
                Forms.Form1.Button1.PerformClick()
                Forms.Form1.TextBox1.Text = Eingabe
                Forms.Form1.Button2.PerformClick()
                ' Neither "abc" nor "0" is accepted, so the settings stay open.
                Assert.True(Forms.Form1.TabControl1.Visible)
            Next

            ' An entry without a preview: its viewer opens, and nothing is there to save yet.
            Forms.Form1.ListBox2.Items.Add("tisch.nif")
            Forms.Form1.ListBox2.SelectedIndex = 1
            Forms.Form1.RadioButton1.Checked = True
            Forms.Form1.Button2.PerformClick()
            ' There is one message for each rejected size, then "Keine Vorschau gefunden" once on
            ' selecting the entry and once on saving.
            Assert.Equal({"Keine gültige Größe", "Keine gültige Größe", "Keine Vorschau gefunden", "Keine Vorschau gefunden"}, Meldungen.Texte)
            Assert.False(File.Exists(Path.Combine(Ordner, "Icons", "tisch.nif-32x32.ico")))
        End Using
    End Sub
End Class
