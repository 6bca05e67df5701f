' Keeps a list of .nif model file names, copies each dropped or command-line file into
' NifSkope/NifBilder under the startup folder, and opens it in NifSkope.exe. It also shows a
' matching JPEG preview from Bilder and turns that preview into a square .ico in Icons. The list
' and CheckBox1 persist through "Gespeicherte Bilder.ini": FormClosing writes a flag line followed
' by the names, and Form1_Load reads the same layout back. The drop and load handlers share the
' FileName field. Icon creation needs PictureBox1 to hold an image, and only SelectedIndexChanged
' loads one.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Public Class Form1

    ''' <summary>
    ''' Imported from user32; in this class only getkeypress calls it.
    ''' </summary>
    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Integer

    ''' <summary>
    ''' Scans key codes 1 through 255 in order and returns the first whose state equals exactly
    ''' -32767. When none matches, the loop ends and the function returns the Integer default 0.
    ''' Nothing in this class calls it.
    ''' </summary>
    Public Function getkeypress() As Integer
        Dim i As Integer
        For i = 1 To 255
            If GetAsyncKeyState(i) = -32767 Then
                Return i
            End If
        Next
    End Function

    ''' <summary>
    ''' Raw argument text from Form1_Load; an empty string compares equal to Nothing in VB, so both
    ''' mean the program was started without arguments.
    ''' </summary>
    Dim commandLine As String
    ''' <summary>
    ''' Replaced each time a handler launches NifSkope, so only the most recent process is kept.
    ''' </summary>
    Public Prozess As Process

    ''' <summary>
    ''' Only the first dropped path is used. The file is accepted only when the text after its last
    ''' dot is one of five listed spellings of nif, so for example "nIF" is rejected. It is then
    ''' copied into NifBilder and listed once, at the end.
    ''' </summary>
    Private Sub ListBox2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox2.DragDrop
        Dim Datei As String = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())(0)
        Dim dateiArray, dateiArray2 As String()
        ' A path with no dot yields one segment, so the whole path is compared as the extension
        ' and rejected.
        dateiArray = Datei.Split(".")
        If dateiArray(UBound(dateiArray)) <> "nif" And _
            dateiArray(UBound(dateiArray)) <> "Nif" And _
            dateiArray(UBound(dateiArray)) <> "NIf" And _
            dateiArray(UBound(dateiArray)) <> "NIF" And _
           dateiArray(UBound(dateiArray)) <> "NiF" Then
            MsgBox(dateiArray(UBound(dateiArray)))
            MsgBox("No nif")
            Exit Sub
        End If
        Dim DateiName As String = Datei
        DateiName = DateiName.Replace("""", "")
        ' The last backslash segment is the bare name, for example C:\m\chair.nif gives chair.nif,
        ' and it is stored in the shared FileName field.
        dateiArray2 = DateiName.Split("\")
        FileName = dateiArray2(UBound(dateiArray2))
        FileName = FileName.Replace("""", "")
        If Not IO.Directory.Exists(Application.StartupPath & "/NifSkope") Then
            MsgBox("Nifskope nicht da" & vbCrLf + Application.StartupPath + "NifSkope")
            Exit Sub
        End If
        ' File.Copy without overwrite throws when the target exists, so an earlier copy of the
        ' same name is deleted first.
        If IO.File.Exists(Application.StartupPath & "/NifSkope/NifBilder/" & FileName) Then
            IO.File.Delete(Application.StartupPath & "/NifSkope/NifBilder/" & FileName)
        End If
        IO.File.Copy(DateiName, Application.StartupPath & "/NifSkope/NifBilder/" & FileName)
        ' Walking backwards keeps the remaining indexes valid while removing, and removing before
        ' re-adding moves the name to the end.
        For X = ListBox2.Items.Count - 1 To 0 Step -1
            If ListBox2.Items(X) = FileName Then
                ListBox2.Items.RemoveAt(X)
            End If
        Next
        ListBox2.Items.Add(FileName)
    End Sub

    ''' <summary>
    ''' Only file drops get an effect, so DragDrop fires only for them.
    ''' </summary>
    Private Sub ListBox2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox2.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Set to True on every viewer launch and when Form1_Load re-adds an existing name; nothing in
    ''' this class reads or clears it.
    ''' </summary>
    Public selection As Boolean
    ''' <summary>
    ''' Frees the preview bitmap, then opens the selected entry's copy in NifBilder. The path is
    ''' quoted so that spaces survive as one argument.
    ''' </summary>
    Private Sub ListBox2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox2.MouseDoubleClick
        If ListBox2.SelectedItem = Nothing Then
            Exit Sub
        End If
        If Not IsNothing(PictureBox1.Image) Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
        selection = True
        Me.Prozess = Process.Start(Application.StartupPath + "/NifSkope/NifSkope.exe", """" + Application.StartupPath + "/NifSkope/NifBilder/" + ListBox2.SelectedItem + """")
        Auswahl.Show()
    End Sub

    ''' <summary>
    ''' With CheckBox1 ticked, the ini is written as "1" followed by one list entry per line, the
    ''' layout Form1_Load parses.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If CheckBox1.Checked = True Then
            If Not IO.File.Exists(Application.StartupPath & "/Gespeicherte Bilder.ini") Then
                IO.File.Delete(Application.StartupPath & "/Gespeicherte Bilder.ini")
            End If
            ' CreateText truncates an existing file, so the old list is fully replaced.
            Dim writer As StreamWriter = File.CreateText(Application.StartupPath & "/Gespeicherte Bilder.ini")
            Dim firstLine As String
            If CheckBox1.Checked = True Then
                firstLine = "1"
            Else
                firstLine = "0"
            End If
            writer.WriteLine(firstLine)
            For X = 0 To ListBox2.Items.Count - 1
                writer.WriteLine(ListBox2.Items.Item(X))
            Next
            writer.Close()
        Else
            ' Without the tick only the "0" is written, so the box stays clear and no list returns.
            File.WriteAllText(Application.StartupPath & "/Gespeicherte Bilder.ini", "0" & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Creates Bilder and NifSkope/NifBilder when absent. Without arguments, it only restores the
    ''' checkbox and list. With an argument, it treats the whole command line as one .nif path,
    ''' copies and opens it like a drop, and then restores the saved list with the new name last.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IO.Directory.Exists(Application.StartupPath & "/Bilder") Then
            IO.Directory.CreateDirectory(Application.StartupPath & "/Bilder")
        End If
        If Not IO.Directory.Exists(Application.StartupPath & "/NifSkope/NifBilder") Then
            IO.Directory.CreateDirectory(Application.StartupPath & "/NifSkope/NifBilder")
        End If
        commandLine = Command()
        If commandLine = Nothing Then
            If Not IO.File.Exists(Application.StartupPath & "/Gespeicherte Bilder.ini") Then
                Exit Sub
            End If
            Dim reader As StreamReader = File.OpenText(Application.StartupPath & "/Gespeicherte Bilder.ini")
            Dim firstLine As String = reader.ReadLine
            If firstLine = "1" Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
            ' Blank lines are skipped, so an empty line never becomes a list entry.
            Do While reader.EndOfStream = False
                Dim entry As String = reader.ReadLine
                If entry <> "" Then
                    ListBox2.Items.Add(entry)
                End If
            Loop
            reader.Close()
            Exit Sub
        End If
        Dim ArgumentenArray, ArgumentenArray2 As String()
        ' Only the last dot counts, so dots in folder names do not affect the extension check.
        ArgumentenArray = commandLine.Split(".")
        Dim FileType As String = ArgumentenArray(UBound(ArgumentenArray))
        ' A quoted command-line argument leaves a closing quote after the extension, so quotes
        ' are dropped. For example, "nif" followed by a quote becomes "nif".
        FileType = FileType.Replace("""", "")
        If FileType <> "nif" And _
            FileType <> "Nif" And _
            FileType <> "NIf" And _
            FileType <> "NIF" And _
            FileType <> "NiF" Then
            MsgBox(FileType)
            MsgBox("No nif")
            Exit Sub
        End If
        Dim DateiName As String = commandLine
        DateiName = DateiName.Replace("""", "")
        ' Quotes are already removed, so for example "C:\m\chair.nif" with quotes yields
        ' chair.nif.
        ArgumentenArray2 = DateiName.Split("\")
        FileName = ArgumentenArray2(UBound(ArgumentenArray2))
        FileName = FileName.Replace("""", "")
        If Not IO.Directory.Exists(Application.StartupPath & "/NifSkope") Then
            MsgBox("Nifskope nicht da" & vbCrLf + Application.StartupPath + "NifSkope")
            Exit Sub
        End If
        If IO.File.Exists(Application.StartupPath & "/NifSkope/NifBilder/" & FileName) Then
            IO.File.Delete(Application.StartupPath & "/NifSkope/NifBilder/" & FileName)
        End If
        ' DateiName is the full unquoted path, which File.Copy needs for a quoted argument.
        IO.File.Copy(DateiName, Application.StartupPath & "/NifSkope/NifBilder/" & FileName)
        If Not IsNothing(PictureBox1.Image) Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
        ' The viewer receives the original file, quoted, not the copy in NifBilder.
        Me.Prozess = Process.Start(Application.StartupPath + "/NifSkope/NifSkope.exe", """" + DateiName + """")
        Auswahl.Show()
        ' The saved list is read after the copy but before FileName is appended, so the loop below
        ' can drop a saved entry with the same name.
        If IO.File.Exists(Application.StartupPath & "/Gespeicherte Bilder.ini") Then
            Dim reader As StreamReader = File.OpenText(Application.StartupPath & "/Gespeicherte Bilder.ini")
            Dim firstLine As String = reader.ReadLine
            If firstLine = "1" Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
            Do While reader.EndOfStream = False
                Dim entry As String = reader.ReadLine
                If entry <> "" Then
                    ListBox2.Items.Add(entry)
                End If
            Loop
            reader.Close()
        End If


        ' Any saved entry equal to the new name is removed, and the name is then appended once at
        ' the end.
        For X = ListBox2.Items.Count - 1 To 0 Step -1
            If ListBox2.Items(X) = FileName Then
                ListBox2.Items.RemoveAt(X)
                selection = True
            End If
        Next
        ListBox2.Items.Add(FileName)
    End Sub

    ''' <summary>
    ''' Bare name of the last .nif taken from a drop or the command line.
    ''' </summary>
    Dim FileName As String
    ''' <summary>
    ''' TabControl1 appears only with a selection; Button2_Click hides it again after saving an
    ''' icon.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox2.SelectedItem = Nothing Then
            Exit Sub
        End If
        TabControl1.Visible = True
    End Sub

    ''' <summary>
    ''' The old bitmap is disposed before loading, because Image.FromFile keeps its file locked
    ''' until disposal. When no preview JPEG exists, the handler opens the NifBilder copy in
    ''' NifSkope instead.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        If ListBox2.SelectedItem = Nothing Then
            Exit Sub
        End If
        If Not IsNothing(PictureBox1.Image) Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If

        ' The preview is looked up as the list entry plus ".jpg". For example, "chair.nif" maps to
        ' Bilder/chair.nif.jpg.
        If IO.File.Exists(Application.StartupPath + "/Bilder/" + ListBox2.SelectedItem + ".jpg") Then
            PictureBox1.Image = Image.FromFile(Application.StartupPath + "/Bilder/" + ListBox2.SelectedItem + ".jpg")
        Else
            selection = True
            MsgBox("Keine Vorschau gefunden")
            If Not IsNothing(PictureBox1.Image) Then
                PictureBox1.Image.Dispose()
                PictureBox1.Image = Nothing
            End If
            Me.Prozess = Process.Start(Application.StartupPath + "/NifSkope/NifSkope.exe", """" + Application.StartupPath + "/NifSkope/NifBilder/" + ListBox2.SelectedItem + """")
            Auswahl.Show()
        End If
    End Sub

    ''' <summary>
    ''' The size defaults to 200x200 when no radio button is checked. RadioButton1 gives 32 and
    ''' RadioButton2 gives 64. RadioButton3 reads TextBox1 with Val, so "48px" gives 48, while "abc"
    ''' gives 0 and is rejected by the x &lt; 1 check.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim x, y As Integer
        x = 200
        y = 200
        If RadioButton1.Checked Then
            x = 32
            y = 32
        ElseIf RadioButton2.Checked Then
            x = 64
            y = 64
        ElseIf RadioButton3.Checked Then
            If Val(TextBox1.Text) > 500 Then
                ' Setting the text raises TextChanged, so Label1 then shows 500x500.
                TextBox1.Text = 500
            End If
            x = Val(TextBox1.Text)
            y = Val(TextBox1.Text)
            If x < 1 Then
                MsgBox("Keine gültige Größe")
                Exit Sub
            End If
        End If
        ' Only a selection with an existing preview JPEG leaves an image here.
        If IsNothing(PictureBox1.Image) Then
            MsgBox("Keine Vorschau gefunden")
            Exit Sub
        End If

        ' Copying first keeps the displayed image unchanged, while MakeTransparent clears every
        ' pure black pixel in the copy.
        Dim bmpOrig As New Bitmap(PictureBox1.Image)
        bmpOrig.MakeTransparent(Color.Black)

        Dim bmpNew As Bitmap = New Bitmap(x, y)


        Dim gNew As Graphics = Graphics.FromImage(bmpNew)

        gNew.InterpolationMode = InterpolationMode.HighQualityBicubic

        ' The whole source maps onto the whole square target, so the aspect ratio is not kept; for
        ' example, 640x480 is stretched to 64x64.
        gNew.DrawImage(bmpOrig, New Rectangle(0, 0, x, y), New Rectangle(0, 0, bmpOrig.Width, bmpOrig.Height), GraphicsUnit.Pixel)

        gNew.Dispose()
        If Not IO.Directory.Exists(Application.StartupPath + "/Icons") Then
            IO.Directory.CreateDirectory(Application.StartupPath + "/Icons")
        End If
        ' The size goes into the name. For example, chair.nif becomes Icons/chair.nif-64x64.ico.
        bmpNew.Save(Application.StartupPath + "/Icons/" + ListBox2.SelectedItem + "-" + x.ToString + "x" + y.ToString + ".ico", ImageFormat.Icon)


        ' Both bitmaps are disposed only after Save, which needs bmpNew.
        bmpOrig.Dispose()
        bmpNew.Dispose()

        TabControl1.Visible = False

    End Sub

    ''' <summary>
    ''' Mirrors the typed side length, for example 48 shows " = 48x48".
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Label1.Text = " = " + TextBox1.Text + "x" + TextBox1.Text
    End Sub

    ''' <summary>
    ''' After confirmation, the preview is released so its JPEG is unlocked. Every folder under the
    ''' startup path is then searched for files named exactly as the entry, its -32x32.ico and
    ''' -64x64.ico icons, and its .jpg preview.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        If ListBox2.SelectedItem = Nothing Then
            Exit Sub
        End If
        If MsgBox("Wollen sie wirklich alles löschen?" + vbCrLf + "Das Icon, Das Vorschaubild", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        If Not IsNothing(PictureBox1.Image) Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
        Dim Eintrag As String = ListBox2.SelectedItem
        For Each Muster As String In New String() {Eintrag, Eintrag + "-32x32.ico", Eintrag + "-64x64.ico", Eintrag + ".jpg"}
            For Each Datei As String In IO.Directory.GetFiles(Application.StartupPath, Muster, SearchOption.AllDirectories)
                Try
                    ' Attributes are reset first so read-only files can be deleted.
                    IO.File.SetAttributes(Datei, FileAttributes.Normal)
                    IO.File.Delete(Datei)
                Catch ex As IOException
                Catch ex As UnauthorizedAccessException
                End Try
            Next
        Next
        ' The entry is removed even when some deletes failed, since those errors are caught and
        ' ignored.
        ListBox2.Items.RemoveAt(ListBox2.SelectedIndex)
    End Sub
End Class
