Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Helpers that run Form1 as the program joins it. The test host runs from the SDK's folder, so
' each in-process test first gives the process the program's own command line: Application.
' StartupPath is then the folder of WindowsApplication1.exe, and Command() is empty.
Module Programm
    Private Declare Function mono_runtime_set_main_args Lib "__Internal" (ByVal argc As Integer, ByVal argv As String()) As Integer

    Public ReadOnly Ordner As String = Path.GetDirectoryName(GetType(WindowsApplication1.Form1).Assembly.Location)
    Public ReadOnly Ini As String = Path.Combine(Ordner, "Gespeicherte Bilder.ini")
    Public ReadOnly NifBilder As String = Path.Combine(Ordner, "NifSkope/NifBilder")

    ' Empties what the program writes beside itself and gives the process the program's command
    ' line, without arguments.
    Public Sub Vorbereiten()
        For Each Unterordner In New String() {"Bilder", "Icons", "NifSkope/NifBilder"}
            If Directory.Exists(Path.Combine(Ordner, Unterordner)) Then Directory.Delete(Path.Combine(Ordner, Unterordner), True)
        Next
        File.Delete(Ini)
        mono_runtime_set_main_args(1, {Path.Combine(Ordner, "WindowsApplication1.exe")})
        Environment.CurrentDirectory = Ordner
    End Sub

    ' A .nif file as a model tool writes it: a text header line, then binary data.
    Public Function Modell(ByVal Name As String) As String
        Dim Pfad = Path.Combine(Path.GetTempPath(), Name)
        File.WriteAllBytes(Pfad, Text.Encoding.ASCII.GetBytes("Gamebryo File Format, Version 20.2.0.7" & vbLf & Chr(0) & Chr(1)))
        Return Pfad
    End Function

    ' A preview in Bilder/, 100x50 pixels: black on the left, white on the right.
    Public Function Vorschau(ByVal Eintrag As String) As String
        Dim Pfad = Path.Combine(Ordner, "Bilder", Eintrag & ".jpg")
        Using Bild As New Bitmap(100, 50), g = Graphics.FromImage(Bild)
            g.Clear(Color.White)
            g.FillRectangle(Brushes.Black, 0, 0, 50, 50)
            Bild.Save(Pfad, Imaging.ImageFormat.Jpeg)
        End Using
        Return Pfad
    End Function

    ' Pumps the forms' messages until the condition holds or the time has passed.
    Public Function Warten(ByVal Bedingung As Func(Of Boolean), Optional ByVal Sekunden As Double = 10) As Boolean
        Dim Ende = DateTime.Now.AddSeconds(Sekunden)
        Do Until Bedingung() OrElse DateTime.Now > Ende
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return Bedingung()
    End Function

    ' Closes what a test left open: the forms of this thread and the viewer.
    Public Sub Aufraeumen()
        For Each Offen In Application.OpenForms.Cast(Of Form).ToList()
            Offen.Dispose()
        Next
        X("pkill", "-f NifSkope.exe")
    End Sub

    ' Runs an X tool (xdotool, wmctrl) and returns what it printed.
    Public Function X(ByVal Programm As String, ByVal Argumente As String) As String
        Dim p = Process.Start(New ProcessStartInfo(Programm, Argumente) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Ausgabe = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return Ausgabe
    End Function

    Public Function Fenster(ByVal Name As String) As Boolean
        Return X("xdotool", "search --onlyvisible --name """ & Name & """") <> ""
    End Function
End Module

' Answers every MsgBox on this thread with the given answer and keeps the texts it showed.
Public Class Antworten
    Implements IDisposable

    Public ReadOnly Texte As New List(Of String)
    Private WithEvents Uhr As New Timer With {.Interval = 100, .Enabled = True}
    Public Antwort As DialogResult = DialogResult.Yes

    Private Sub Uhr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Uhr.Tick
        For Each Meldung In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Texte.Add(Meldung.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Meldung))
            Meldung.DialogResult = Antwort
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Uhr.Dispose()
    End Sub
End Class
