''' <summary>
''' Stand-in for the Windows shell's "open a document with its program", which the manual's menu
''' item reaches through Process.Start(file). Mono 6.8's System.Diagnostics.Process.Start refuses a
''' document without the exec bit ("Access denied") instead of opening it, so this class, compiled
''' into the program's root namespace, comes before the System.Diagnostics import there and hands
''' the file to xdg-open, which starts the desktop's viewer for it.
''' </summary>
Friend Class Process
    Public Shared Sub Start(ByVal fileName As String)
        ' The program joins its paths with "\"; MONO_IOMAP maps them for its own file checks only.
        Dim plik As String = fileName.Replace("\", "/")
        System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", """" & plik & """") With {.UseShellExecute = False})
    End Sub
End Class
