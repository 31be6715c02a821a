' Reads the user list from pd_uzytkownik into the pracownicy and pprac tables and the mgx_combo
' list. For the user picked in the combo, it saves profile settings through zapisz_profil,
' zapisz_profilDni and zapisz_profilWyst, chosen by the bits of Liczba_Stanowisk and the konf
' flags. The menu handlers install or remove the profiling scripts. SkryptyDoDeinstalacji joins
' the drop scripts built by SkryptDrop, which reads them through CzytajSkrypt169; from GTWersja
' 6900 on, each script passes through PodmienProfilowanieSkrypt, which expands {{...}} markers.
' The loaded and zapisane flags decide whether bt_end asks before ending the process.
Partial Public Class Form1

    Public Function load_dane() As Boolean
        Dim czy_ok As Boolean

        czy_ok = True
        ' The czy_ok flag is passed into each sql_Select call and replaced by its result, and that
        ' result drives the If blocks below. Rows with uz_status 0 get '---- ' before the name,
        ' e.g. Nowak Jan with status 0 is listed as '---- Nowak Jan'.
        czy_ok = sql_Select(GTStruct.SqlConn, czy_ok, pracownicy, "select uz_id, " _
                            & "CASE WHEN uz_status=0 THEN '---- '+uz_Nazwisko+' '+uz_imie ELSE uz_Nazwisko+' '+uz_imie END" _
                            & " as uz_login, " _
                            & "uz_Imie, " _
                            & "uz_Nazwisko, " _
                            & "uz_Haslo, " _
                            & "uz_status FROM pd_uzytkownik order by uz_nazwisko+' '+uz_imie", "Błąd ustawienia odczytu danych pracownikow.", Nothing, 1500, Nothing)
        ' pprac adds two fixed rows whose uz_sort equals their id, -1 and -2. Ordering by uz_sort
        ' puts 'Dokumenty bez kontrahenta' (-2) first, then 'Kontrahneci bez opiekuna' (-1), then
        ' every user with uz_sort 1 in login order.
        czy_ok = sql_Select(GTStruct.SqlConn, czy_ok, pprac, "SELECT uz_id, 1 as uz_sort, CASE WHEN uz_status=0 THEN '---- '+uz_Nazwisko+' '+uz_imie ELSE uz_Nazwisko+' '+uz_imie END as uz_login FROM pd_uzytkownik UNION SELECT -1, -1, 'Kontrahneci bez opiekuna' UNION SELECT -2, -2, 'Dokumenty bez kontrahenta'  ORDER BY uz_sort, uz_login", "Błąd ustawienia odczytu danych pracownikow.", Nothing, 1500, Nothing)


        If czy_ok = True Then
            mgx_combo.Items.Clear()
            ' The combo is filled in pracownicy row order. bt_ZapiszUstawienia_Click maps SelectedIndex
            ' straight back to pracownicy.Rows, so both must keep the same order and row count.
            For Each row As DataRow In pracownicy.Rows
                mgx_combo.Items.Add(row.Item("uz_login"))
            Next

        End If
        If czy_ok = True Then

            column1 = pracownicy.Columns("uz_id")
            pmk1(0) = column1

            column1 = pprac.Columns("uz_id")
            pmk1(0) = column1
        End If
        ' opiekun_cecha_db is called whether or not the queries succeeded.
        opiekun_cecha_db()
        load_dane = czy_ok

        ' loaded is set even after a failed load, so bt_end_Click still asks before exiting while
        ' zapisane is False.
        loaded = True

    End Function
    ''' <summary>
    ''' Closes the connection, then End terminates the process at once without raising the form's
    ''' closing events.
    ''' </summary>
    Private Sub WyjścieToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WyjścieToolStripMenuItem.Click
        ZamknijSQL()
        End
    End Sub
    ''' <summary>
    ''' Exceptions from Close and Dispose are caught and dropped, so the exit goes on. DoEvents lets
    ''' pending window messages run before End.
    ''' </summary>
    Private Sub ZamknijSQL()

        If Not GTStruct Is Nothing Then
            If Not GTStruct.SqlConn Is Nothing Then
                Try
                    GTStruct.SqlConn.Close()
                    GTStruct.SqlConn.Dispose()
                Catch ex As Exception


                End Try
            End If
        End If
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Each save block runs only when its bit is set in Liczba_Stanowisk and its konf flag is on. A
    ''' failed save clears czy_ok but does not stop the later saves.
    ''' </summary>
    Private Sub bt_ZapiszUstawienia_Click(sender As Object, e As EventArgs) Handles bt_ZapiszUstawienia.Click
        Dim czy_ok As Boolean
        Dim nr_pracWybranegoMagazyniera As Integer

        czy_ok = True
        If mgx_combo.SelectedIndex >= 0 Then
            ' SelectedIndex indexes pracownicy.Rows directly, relying on load_dane having filled
            ' the combo from the same rows in the same order.
            nr_pracWybranegoMagazyniera = pracownicy.Rows(mgx_combo.SelectedIndex).Item("uz_id")
        Else
            TipShowUni(bt_ZapiszUstawienia, ToolTip1, "Nie ma co zapisać", True, 1.5)
            Exit Sub
        End If

        'Magazynier
        If Liczba_Stanowisk = 0 OrElse (Liczba_Stanowisk And 1) = 1 Then
            If konf.VBool5 Then
                If zapisz_profil(nr_pracWybranegoMagazyniera, "dbo.ralsaza_OpiekunProfil", DtOpN, DtChW) = False Then
                    czy_ok = False
                End If
            End If
        End If
        'handlowiec-
        If (Liczba_Stanowisk And 2) = 2 Then
            If konf.VBool6 Then
                If zapisz_profilDni(nr_pracWybranegoMagazyniera) = False Then
                    czy_ok = False
                End If
            End If
        End If
        'planista
        If (Liczba_Stanowisk And 8) = 8 Then
            If konf.VBool7 Then
                If zapisz_profilWyst(nr_pracWybranegoMagazyniera) = False Then
                    czy_ok = False
                End If
            End If
        End If
        '-planowanie wydań
        If (Liczba_Stanowisk And 4) = 4 Then
            If konf.VBool4 Then
                If zapisz_profil(nr_pracWybranegoMagazyniera, "dbo.ralsaza_TowaryProfil", DtTwGrN, DtTwChW) = False Then
                    czy_ok = False
                End If
            End If
        End If
        ' zapisane records the outcome for bt_end_Click. If no block ran, czy_ok stays True and
        ' the tip still says Zapisane.
        If Not czy_ok Then
            TipShowUni(bt_ZapiszUstawienia, ToolTip1, "Błąd zapisu....", True, 1.5)
            zapisane = False

        Else
            TipShowUni(bt_ZapiszUstawienia, ToolTip1, "Zapisane", True, 1.5)
            zapisane = True
        End If
    End Sub

    ''' <summary>
    ''' Asks only when data was loaded and the last save did not succeed. No keeps the form open;
    ''' Yes and the else branch end the process without calling ZamknijSQL.
    ''' </summary>
    Private Sub bt_end_Click(sender As Object, e As EventArgs) Handles bt_end.Click
        If loaded And zapisane = False Then
            If MsgBox("Nie zapisane są aktualne ustawienia. Czy na pewno wyjść ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Profile GT") = MsgBoxResult.No Then

                Exit Sub
            End If
            Application.DoEvents()
            End

        Else
            Application.DoEvents()
            End

        End If
    End Sub

    ''' <summary>
    ''' skrypt(False, False) runs only if skrypt(True, False) succeeded, while
    ''' SkryptOdinstalowaniaGT is called whatever the result.
    ''' </summary>
    Private Sub ZainstalujProcedury(PytajSieInstalacja As Boolean)
        If PytajSieInstalacja Then
            If MsgBox("Czy na pewno chcesz zainstalować skrypty profilowania" & NewLine(1) & "dla podmiotu: " & GTStruct.GTNazwaPodmiotu & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Pytanie") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Dim czy_ok As Boolean

        czy_ok = skrypt(True, False, Nothing)
        If czy_ok Then czy_ok = skrypt(False, False, Nothing)

        SkryptOdinstalowaniaGT(True, Nothing)
        ' The filter calls run only for GTWersja 3900 and above, and only when both skrypt calls
        ' succeeded.
        If czy_ok AndAlso GTStruct.GTWersja >= 3900 Then
            BlokadaKontrahentowFiltr(True, False, Nothing, True) 'wyłaczenie, by wyłczyć skopiowane kontrahenty
            If konf.VBool1 AndAlso konf.VBool5 Then
                BlokadaKontrahentowFiltr(False, True, Nothing, False) 'wyłączam filtr Ofert w GT, z takim samym id jak ofertowanie

            End If
        End If

        ' ColorProfile runs on every path past the confirmation, including a failed install.
        ColorProfile()

    End Sub
    Private Sub ZainstalujProceduryProgramuToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZainstalujProceduryProgramuToolStripMenuItem.Click
        ZainstalujProcedury(True)
    End Sub

    Private Sub OdinstalujProceduryProfilowaniaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OdinstalujProceduryProfilowaniaToolStripMenuItem.Click
        Dim czy_ok As Boolean

        ' The GTWersja 3900 filter call and SkryptOdinstalowaniaGT_Skasuj both run only if
        ' skrypt(True, True) succeeded, while ColorProfile always runs.
        czy_ok = skrypt(True, True, Nothing)
        If czy_ok AndAlso GTStruct.GTWersja >= 3900 Then
            BlokadaKontrahentowFiltr(True, False, Nothing, True)  'odblokowanie j.w.
        End If


        If czy_ok Then SkryptOdinstalowaniaGT_Skasuj(Nothing)

        ColorProfile()


    End Sub

    ''' <summary>
    ''' Builds one drop script from the ten versioned ids 1, 2, 4, 5, 8, 9, 10, 12, 17 and 18, then
    ''' the fixed script 7. An empty result for any versioned id returns an empty string, so callers
    ''' get all or nothing. An empty fixed script also empties the whole result.
    ''' </summary>
    Public Function SkryptyDoDeinstalacji() As String
        Dim SkryptToExecument As String
        Dim tSkrypty As String
        SkryptToExecument = ""
        tSkrypty = SkryptDrop(1, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If
        tSkrypty = SkryptDrop(2, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If
        tSkrypty = SkryptDrop(4, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If
        tSkrypty = SkryptDrop(5, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If
        tSkrypty = SkryptDrop(8, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If
        tSkrypty = SkryptDrop(9, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If
        tSkrypty = SkryptDrop(10, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If
        tSkrypty = SkryptDrop(12, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If

        tSkrypty = SkryptDrop(17, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If

        tSkrypty = SkryptDrop(18, False)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            Return "" 'wersja nieobsługiwana
        End If

        'skrypty stałe
        tSkrypty = SkryptDrop(7, True)
        If tSkrypty.Length > 0 Then
            SkryptToExecument += tSkrypty
        Else
            SkryptToExecument = ""
        End If

        Return SkryptToExecument
    End Function
    ''' <summary>
    ''' Looks up the script version for GTWersja and SkryptId in the fixed or the versioned table.
    ''' When no version is found the result is an empty string, which SkryptyDoDeinstalacji treats
    ''' as unsupported.
    ''' </summary>
    Public Function SkryptDrop(SkryptId As Integer, Staly As Boolean) As String
        Dim s As String
        Dim tSql() As String
        Dim SkryptKoncowy As String = ""
        Dim WersjaSkriptu As String
        If Staly Then
            WersjaSkriptu = SQLSkryptyTabeleStale.znajdz_wersje_skryptu(True, GTStruct.GTWersja, SkryptId)
        Else
            WersjaSkriptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(True, GTStruct.GTWersja, SkryptId)
        End If
        If Not String.IsNullOrEmpty(WersjaSkriptu) Then
            If Staly Then
                ' Fixed scripts are read without the encryption flag and versioned ones with it.
                ' Both pass Oryginalna True, so markers are removed rather than filled.
                tSql = CzytajSkrypt169(WersjaSkriptu, False, True, True)
            Else
                tSql = CzytajSkrypt169(WersjaSkriptu, True, True, False)

            End If

            ' Each non-empty batch is followed by a GO line and a blank line, which puts GO
            ' separators between the batches of the joined text.
            For i As Integer = 0 To tSql.Length - 1
                s = tSql(i)
                If s.Length > 0 Then
                    SkryptKoncowy += s & NewLine(1) & "GO" & NewLine(1) & NewLine(1)
                End If
            Next i
        End If

        Return SkryptKoncowy
    End Function
    ''' <summary>
    ''' Expands {{a|b|c|d|e}} markers. Part a is kept when any flag is on, and b, c, d and e are
    ''' added for Dp, Dc, Dw and Dh in that order. With Oryginalna True, or with all flags off, each
    ''' marker is removed and nothing takes its place.
    ''' </summary>
    Private Function PodmienProfilowanieSkrypt(sSql As String, Oryginalna As Boolean) As String
        Dim tstring As String = sSql
        Dim s As String
        Dim tSpl() As String
        Dim Dp, Dc, Dw, Dh As Boolean
        If Oryginalna Then
            Dp = False
            Dc = False
            Dw = False
            Dh = False
        Else
            Dp = konf.VBool5
            Dc = konf.VBool6
            Dw = konf.VBool7
            Dh = konf.VBool4
        End If
        Dim czy_podmieniono As Boolean = Dp Or Dc Or Dw Or Dh
        Dim PozycjaPocz As Integer
        PozycjaPocz = 0
        While PozycjaPocz > -1

            PozycjaPocz = tstring.IndexOf("{{", PozycjaPocz)

            If PozycjaPocz > -1 Then

                Dim PozycjaNaw As Integer = tstring.IndexOf("}}", PozycjaPocz)
                ' A marker needs at least one character between the braces. For example, '{{' at
                ' 10 and '}}' at 13 give Ile = 5, and Dane is the single character at 12, while
                ' '{{}}' falls to the else branch.
                If PozycjaNaw > -1 AndAlso PozycjaNaw > PozycjaPocz AndAlso (PozycjaNaw - PozycjaPocz) >= 3 Then
                    Dim Dane As String
                    Dim Ile As Integer = PozycjaNaw - PozycjaPocz + 2
                    Dane = tstring.Substring(PozycjaPocz + 2, Ile - 4)
                    tSpl = Dane.Split("|")

                    ' PozycjaPocz is not advanced after the removal, so the next search starts at
                    ' the inserted text and scans it for further markers.
                    tstring = tstring.Remove(PozycjaPocz, Ile)
                    If czy_podmieniono AndAlso Not Oryginalna Then
                        s = ""
                        If tSpl.Length > 0 Then
                            ' Example with Dp and Dh on: '{{A|B|C|D|E}}' becomes 'ABE'.
                            If czy_podmieniono Then s += tSpl(0)
                        End If
                        If tSpl.Length > 1 Then
                            If Dp Then s += tSpl(1)
                        End If
                        If tSpl.Length > 2 Then
                            If Dc Then s += tSpl(2)
                        End If
                        If tSpl.Length > 3 Then
                            If Dw Then s += tSpl(3)
                        End If
                        If tSpl.Length > 4 Then
                            If Dh Then s += tSpl(4)
                        End If
                        If Not String.IsNullOrEmpty(s) Then
                            tstring = tstring.Insert(PozycjaPocz, s)
                        End If

                    End If

                Else
                    ' Steps past a '{{' that has no closing '}}' or is too short. The loop ends
                    ' once IndexOf finds no further '{{'.
                    PozycjaPocz += 2
                End If

            End If
        End While

        Return tstring
    End Function
    ''' <summary>
    ''' Reads the script batches from the fixed or the versioned table. Markers are expanded only
    ''' for GTWersja 6900 and above, so for older versions any {{...}} text is returned unchanged.
    ''' </summary>
    Private Function CzytajSkrypt169(skrypt_nazwa As String, DodajEncryption As Boolean, Oryginalna As Boolean, Optional SkryptStaly As Boolean = False) As String()
        Dim tSql() As String
        If SkryptStaly Then
            tSql = SQLSkryptyTabeleStale.CzytajSkrpytSQL(skrypt_nazwa, DodajEncryption)
        Else
            tSql = SQLSkryptyTabeleWersja.CzytajSkrpytSQL(skrypt_nazwa, DodajEncryption)
        End If
        If GTStruct.GTWersja >= 6900 Then
            For i As Integer = 0 To tSql.Length - 1
                If Not String.IsNullOrEmpty(tSql(i)) Then
                    tSql(i) = PodmienProfilowanieSkrypt(tSql(i), Oryginalna)
                End If
            Next
        End If

        Return tSql
    End Function
End Class
