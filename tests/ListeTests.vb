Imports System.IO
Imports WindowsApplication1.My.MyProject

' The list: written back on closing, filled by dropping files, emptied by "Löschen".
Public Class ListeTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test and disposes it afterwards, so every
    ''' test ends with the open forms disposed and any viewer process ended.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Aufraeumen()
    End Sub

    <Fact>
    Public Sub SchliessenSchreibtDieListeNurMitHaken()
        Vorbereiten()
        Forms.Form1.Show()
        Forms.Form1.ListBox2.Items.AddRange({"a.nif", "b.nif"})
        Forms.Form1.Close()
        ' With no ini file the checkbox starts checked, and closing writes its state as "1"
        ' followed by one entry per line.
        Assert.Equal({"1", "a.nif", "b.nif"}, File.ReadAllLines(Ini))

        ' An ini whose first line is "0" leaves the checkbox clear on the next Show, while the
        ' lines after it still fill the list.
        File.WriteAllText(Ini, "0" & vbLf & "c.nif" & vbLf)
        Forms.Form1.Show()
        Assert.False(Forms.Form1.CheckBox1.Checked)
        Assert.Equal({"c.nif"}, Forms.Form1.ListBox2.Items.Cast(Of String))
        Forms.Form1.ListBox2.Items.Add("d.nif")
        Forms.Form1.Close()
        ' With the box clear, closing writes only "0", and every entry, including the added d.nif,
        ' is left out.
        Assert.Equal({"0"}, File.ReadAllLines(Ini))
    End Sub

    ' Drops files on the list as Windows hands them over, with backslashes.
    Private Sub Fallenlassen(ByVal ParamArray Dateien As String())
        ' A FileDrop DataObject carries the paths as a string array, the form Windows uses when
        ' files are dropped.
        Dim Daten As New DataObject(DataFormats.FileDrop, Dateien.Select(Function(d) d.Replace("/", "\")).ToArray())
        ' OnDragDrop is protected, so it is called on ListBox2 through reflection, and the list
        ' handles the drop without a real drag.
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forms.Form1.ListBox2, {New DragEventArgs(Daten, 0, 0, 0, DragDropEffects.All, DragDropEffects.All)})
    End Sub

    <Fact>
    Public Sub FallengelasseneNifWirdKopiertUndEinmalGelistet()
        Vorbereiten()
        Forms.Form1.Show()
        ' A stale copy with the text "alt" sits in NifBilder while stuhl.nif is already listed, so
        ' the test can check both the overwrite and the duplicate entry.
        File.WriteAllText(Path.Combine(NifBilder, "stuhl.nif"), "alt")
        Forms.Form1.ListBox2.Items.AddRange({"stuhl.nif", "tisch.nif"})
        ' Antworten is running before any drop so that a message box is answered instead of
        ' blocking the test.
        Using Meldungen As New Antworten()
            Fallenlassen(Modell("stuhl.nif"), Modell("bank.nif"))
            ' Only the first dropped file is taken: stuhl.nif replaces the stale copy byte for
            ' byte, and bank.nif is neither copied nor listed.
            Assert.Equal(File.ReadAllBytes(Modell("stuhl.nif")), File.ReadAllBytes(Path.Combine(NifBilder, "stuhl.nif")))
            Assert.False(File.Exists(Path.Combine(NifBilder, "bank.nif")))
            ' The dropped entry leaves its old place and is added at the end, so it appears only
            ' once.
            Assert.Equal({"tisch.nif", "stuhl.nif"}, Forms.Form1.ListBox2.Items.Cast(Of String))

            Fallenlassen(Modell("bild.png"))
            ' A file that is not .nif shows two messages, its extension and then "No nif", and
            ' changes neither the folder nor the list.
            Assert.Equal({"png", "No nif"}, Meldungen.Texte)
            Assert.False(File.Exists(Path.Combine(NifBilder, "bild.png")))
            Assert.Equal(2, Forms.Form1.ListBox2.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub LoeschenEntferntKopieIconsUndVorschau()
        Vorbereiten()
        Forms.Form1.Show()
        Directory.CreateDirectory(Path.Combine(Ordner, "Icons"))
        Dim Dateien = {"NifSkope/NifBilder/stuhl.nif", "Icons/stuhl.nif-32x32.ico", "Icons/stuhl.nif-64x64.ico"}.Select(Function(d) Path.Combine(Ordner, d)).ToArray()
        For Each Datei In Dateien
            File.WriteAllText(Datei, "")
        Next
        Dateien = Dateien.Append(Vorschau("stuhl.nif")).ToArray()
        ' An icon in a size the test never chooses, which is expected to survive the deletion.
        Dim Eigenes = Path.Combine(Ordner, "Icons/stuhl.nif-100x100.ico")
        File.WriteAllText(Eigenes, "")
        Forms.Form1.ListBox2.Items.Add("stuhl.nif")
        Using Meldungen As New Antworten()
            Forms.Form1.ToolStripMenuItem1.PerformClick()
            ' With no entry selected, Löschen shows no message.
            Assert.Empty(Meldungen.Texte)

            Forms.Form1.ListBox2.Items.Add("tisch.nif")
            Forms.Form1.ListBox2.SelectedIndex = 0
            Meldungen.Texte.Clear()
            Meldungen.Antwort = DialogResult.No
            Forms.Form1.ToolStripMenuItem1.PerformClick()
            ' Answering No keeps the copy, both icons, the preview and both entries.
            Assert.All(Dateien, Sub(d) Assert.True(File.Exists(d)))
            Assert.Equal(2, Forms.Form1.ListBox2.Items.Count)

            Meldungen.Antwort = DialogResult.Yes
            Forms.Form1.ToolStripMenuItem1.PerformClick()
            ' Answering Yes removes the selected entry's copy, its 32x32 and 64x64 icons and its
            ' preview, and removes only that entry from the list.
            Assert.StartsWith("Wollen sie wirklich alles löschen?", Meldungen.Texte.Last())
            Assert.All(Dateien, Sub(d) Assert.False(File.Exists(d)))
            Assert.True(File.Exists(Eigenes))
            Assert.Equal({"tisch.nif"}, Forms.Form1.ListBox2.Items.Cast(Of String))
        End Using
    End Sub
End Class
