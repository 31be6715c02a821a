' Stand-in for the maker's update class (library Wspolne_RALSAZA): reads an XML description of the
' newest version over HTTP, downloads the files it lists and puts them beside the program. The
' environment variable RALSAZA_AKTUALIZACJE_URL (default http://127.0.0.1:8765/) points it at the
' stand-in update server (stubs/aktualizacje), never at the address that the program names.

Public Class UpdateProgramVersion
    Public NewProgramVersion As Integer
    Public NewProgramVersionDescription As String = ""
    Public NewProgramVersionRightsRequired As Integer
    Public NewGTVersionMin As Integer
    Public NewGTVersionMax As Integer
    Public ProgramUrlWWW As String = ""
    Private adres As String = ""
    Private pliki As New List(Of String)
    Private ReadOnly katalogPobierania As String = Path.Combine(Path.GetTempPath, "RALSAZA_aktualizacja")

    Public Sub New(ByVal a As String, ByVal b As String, ByVal c As Integer)
    End Sub

    Public Sub Init(ByVal url As String, ByVal programXML As String, ByVal programNumer As Integer, ByVal SprawdzTeraz As Boolean, ByVal a As Object, ByVal b As Object, ByVal c As Object,
                    ByVal d As Object, ByVal e As Integer, ByVal f As Integer, ByVal g As String, ByVal h As Object)
        Dim baza As String = If(Environment.GetEnvironmentVariable("RALSAZA_AKTUALIZACJE_URL"), "http://127.0.0.1:8765/")
        adres = baza.TrimEnd("/"c) & "/" & programXML & ".xml"
        If SprawdzTeraz Then UpdateInfoVersion()
    End Sub

    Public Function UpdateInfoVersion() As Boolean
        Try
            Dim xml As New Xml.XmlDocument
            Using klient As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
                xml.LoadXml(klient.DownloadString(adres))
            End Using
            Dim w As Xml.XmlElement = xml.DocumentElement
            NewProgramVersion = CInt(w("Wersja").InnerText)
            NewProgramVersionDescription = w("Opis").InnerText
            NewProgramVersionRightsRequired = CInt(w("WymaganeUprawnienia").InnerText)
            NewGTVersionMin = CInt(w("GTWersjaMin").InnerText)
            NewGTVersionMax = CInt(w("GTWersjaMax").InnerText)
            ProgramUrlWWW = w("StronaWWW").InnerText
            pliki = w.GetElementsByTagName("Plik").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText.Trim).ToList
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function DownloadUpdateFiles(ByVal a As String, ByVal b As String, ByVal postep As ToolStripProgressBar) As Boolean
        Try
            Directory.CreateDirectory(katalogPobierania)
            postep.Maximum = Math.Max(pliki.Count, 1)
            postep.Value = 0
            Using klient As New Net.WebClient
                For Each plik As String In pliki
                    klient.DownloadFile(New Uri(New Uri(adres), plik), Path.Combine(katalogPobierania, plik))
                    postep.Value += 1
                    Application.DoEvents()
                Next
            End Using
            Return True
        Catch ex As Exception
            blad("Błąd pobierania plików aktualizacji", ex)
            Return False
        End Try
    End Function

    ''' <summary>Puts the downloaded files beside the program.</summary>
    Public Sub UpdateMainProgram(ByVal program As String)
        For Each plik As String In pliki
            File.Copy(Path.Combine(katalogPobierania, plik), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, plik), True)
        Next
    End Sub
End Class
