Imports System.IO

' The built program, started from its folder as a user starts it.
Public Class StartTests
    Implements IDisposable

    Private Programm As Process

    Private Sub Starten(ByVal Argument As String)
        Dim Info As New ProcessStartInfo("mono", "WindowsApplication1.exe " & Argument) With {.WorkingDirectory = Ordner, .UseShellExecute = False}
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Programm = Process.Start(Info)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Programm.HasExited Then Programm.Kill()
        Aufraeumen()
    End Sub

    <Fact>
    Public Sub OhneArgumentKommtDieGespeicherteListeZurueck()
        Vorbereiten()
        File.WriteAllText(Ini, "1" & vbLf & "a.nif" & vbLf & vbLf & "b.nif" & vbLf)
        Starten("")
        Assert.True(Warten(Function() Fenster("HauptForm")))
        Assert.True(Directory.Exists(Path.Combine(Ordner, "Bilder")))
        Assert.True(Directory.Exists(NifBilder))
        File.Delete(Ini)
        X("wmctrl", "-c HauptForm")
        Assert.True(Programm.WaitForExit(10000))
        Assert.Equal({"1", "a.nif", "b.nif"}, File.ReadAllLines(Ini))
    End Sub

    ' Windows passes an opened file quoted and with backslashes.
    <Fact>
    Public Sub BefehlszeileOeffnetNurNifImBetrachter()
        Vorbereiten()
        Starten("'""" & Modell("stuhl.nif").Replace("/", "\") & """'")
        Assert.True(Warten(Function() Fenster("NifSkope - stuhl.nif")))
        Assert.True(File.Exists(Path.Combine(NifBilder, "stuhl.nif")))
        Programm.Kill()

        ' Typed unquoted, a path with a space reaches the program as two arguments.
        Starten("'" & Modell("alter stuhl.nif").Replace("/", "\").Replace(" ", "' '") & "'")
        Assert.True(Warten(Function() Fenster("NifSkope - alter stuhl.nif")))
        Assert.True(File.Exists(Path.Combine(NifBilder, "alter stuhl.nif")))
        Programm.Kill()

        Starten("'""" & Modell("bild.png").Replace("/", "\") & """'")
        ' Its two messages ("png", "No nif") are answered until the main window shows.
        Assert.True(Warten(Function()
                               If Fenster("^WindowsApplication1$") Then X("xdotool", "key Return")
                               Return Fenster("HauptForm")
                           End Function))
        Assert.False(File.Exists(Path.Combine(NifBilder, "bild.png")))
        Assert.False(Fenster("NifSkope - bild.png"))
    End Sub
End Class
