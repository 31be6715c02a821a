' Stand-in for the maker's script classes (library Wspolne_RALSAZA). The maker's cipher cannot be
' had: the stand-in's .trc files are plain UTF-8 text, read as they are. Layout of a script file:
' a section "[WERSJE]" with lines "id;GT from;GT to;original script;profiling script", then
' sections "[SKRYPT name]" holding SQL statements separated by lines "GO".

Public Class Skrypty_SQL
    Private ReadOnly wersje As New List(Of String())
    Private ReadOnly skrypty As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal a As Object, ByVal b As Integer, ByVal c As Boolean, ByVal d As Object)
    End Sub

    Public Function Init_Skrypty_SQL_Tabele(ByVal plik As String, ByVal programNumer As Integer, ByVal c As Boolean, ByVal d As Object) As Boolean
        Dim dane As Byte() = Nothing
        If New Deszyfruj_Szyfruj(plik, programNumer, False, Nothing).DeszyfrujToByte(dane) <> 0 Then Return False
        wersje.Clear()
        skrypty.Clear()
        Dim sekcja As String = ""
        Dim tekst As New Text.StringBuilder
        For Each linia As String In Text.Encoding.UTF8.GetString(dane).Replace(vbCr, "").Split(CChar(vbLf))
            If linia.StartsWith("[") AndAlso linia.TrimEnd.EndsWith("]") Then
                If sekcja <> "" Then skrypty(sekcja) = tekst.ToString
                tekst.Clear()
                sekcja = linia.Trim.Trim("["c, "]"c)
                If sekcja.StartsWith("SKRYPT ") Then sekcja = sekcja.Substring(7).Trim Else sekcja = ""
                If linia.Trim = "[WERSJE]" Then sekcja = ""
            ElseIf sekcja <> "" Then
                tekst.Append(linia).Append(vbCrLf)
            ElseIf linia.Contains(";") AndAlso Not linia.StartsWith("--") Then
                wersje.Add(linia.Split(";"c).Select(Function(s) s.Trim).ToArray)
            End If
        Next
        If sekcja <> "" Then skrypty(sekcja) = tekst.ToString
        Return wersje.Count > 0 OrElse skrypty.Count > 0
    End Function

    ''' <summary>The script's name for this GT version from the table of versions; "" when none.</summary>
    Public Function znajdz_wersje_skryptu(ByVal Oryginalna As Boolean, ByVal WersjaGT As Integer, ByVal SkryptId As Integer) As String
        For Each w As String() In wersje
            If w.Length >= 5 AndAlso CInt(w(0)) = SkryptId AndAlso CInt(w(1)) <= WersjaGT AndAlso WersjaGT <= CInt(w(2)) Then
                Return If(Oryginalna, w(3), w(4))
            End If
        Next
        Return ""
    End Function

    ''' <summary>The script's statements, split at GO lines; WITH ENCRYPTION goes into procedure headers when asked.</summary>
    Public Function CzytajSkrpytSQL(ByVal nazwa As String, Optional ByVal DodajEncryption As Boolean = False) As String()
        Dim tekst As String = Nothing
        If String.IsNullOrEmpty(nazwa) OrElse Not skrypty.TryGetValue(nazwa, tekst) Then Return New String() {}
        Dim wynik As New List(Of String)
        For Each polecenie As String In Text.RegularExpressions.Regex.Split(tekst, "^[ \t]*GO[ \t]*\r?$", Text.RegularExpressions.RegexOptions.Multiline Or Text.RegularExpressions.RegexOptions.IgnoreCase)
            polecenie = polecenie.Trim
            If polecenie.Length = 0 Then Continue For
            If DodajEncryption Then
                polecenie = Text.RegularExpressions.Regex.Replace(polecenie, "^((?:CREATE|ALTER)\s+PROC(?:EDURE)?\s.*?)(\r\nAS\b)", "$1" & vbCrLf & "WITH ENCRYPTION$2",
                                                                  Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)
            End If
            wynik.Add(polecenie)
        Next
        Return wynik.ToArray
    End Function
End Class

Public Class Deszyfruj_Szyfruj
    Private ReadOnly plik As String

    Public Sub New(ByVal nazwaPliku As String, ByVal programNumer As Integer, ByVal c As Boolean, ByVal d As Object)
        plik = nazwaPliku
    End Sub

    ''' <summary>The file's bytes (plain in the stand-in); 0 on success.</summary>
    Public Function DeszyfrujToByte(ByRef dane As Byte()) As Integer
        Try
            dane = File.ReadAllBytes(plik)
            Return 0
        Catch ex As Exception
            Return 1
        End Try
    End Function
End Class
