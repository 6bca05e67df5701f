' Stand-in for the external model viewer NifSkope, a 3D renderer that is not to be had here. It
' opens the .nif file that it is given and shows, until it is closed, the file's name and its
' first line, the text header such as "Gamebryo File Format, Version 20.2.0.7", on a dark
' background as a viewer's.
Public Class NifSkope
    Inherits Form

    Private Anzeige As String

    Public Shared Sub Main(ByVal Argumente As String())
        Application.Run(New NifSkope(Argumente(0)))
    End Sub

    ' The path is the entry's copy beside the program, or the file that a command-line start was
    ' given, in Windows' form.
    Public Sub New(ByVal Pfad As String)
        Pfad = Pfad.Replace("\", "/")
        Dim reader As New IO.StreamReader(Pfad)
        Anzeige = IO.Path.GetFileName(Pfad) + vbCrLf + reader.ReadLine()
        reader.Close()
        Text = "NifSkope - " + IO.Path.GetFileName(Pfad)
        BackColor = Color.FromArgb(32, 32, 40)
        ForeColor = Color.White
        Font = New Font("Arial", 14.0!, FontStyle.Bold)
        ClientSize = New Size(640, 480)
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim Mitte As New StringFormat()
        Mitte.Alignment = StringAlignment.Center
        Mitte.LineAlignment = StringAlignment.Center
        e.Graphics.DrawString(Anzeige, Font, Brushes.White, ClientRectangle, Mitte)
    End Sub
End Class
