' Installs or removes the database-side profiling procedures for the current company database, and
' handles the employee-selection side of the profile form. skrypt runs a fixed chain of SQL script
' steps inside one transaction. Each step runs only while all earlier ones have succeeded; the
' method then commits or rolls back and records the installed state in konf. Changing the employee
' in mgx_combo updates the form's PracId index and then reloads, in order, the assignment grids
' through opiekun_cecha_db, the day limits through LoadOgraniczenieDni and LoadOgraniczenieWyst.
' The handler reads the form's loaded and zapisane flags, and LoadOgraniczenieDni sets zapisane.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Wspolne_RALSAZA

Partial Public Class Form1

    ''' <summary>
    ''' Grids used in N/W pairs next to DaneChN, DaneOpN and DaneOpW; WithEvents lets handlers
    ''' attach with Handles, and opiekun_cecha_db unbinds, empties and rebinds all of them on each
    ''' employee change.
    ''' </summary>
    Private WithEvents DaneChW As DataGridView
    Private WithEvents DaneTwGrN As DataGridView
    Private WithEvents DaneTwGrW As DataGridView
    Private WithEvents DaneTwChN As DataGridView
    Private WithEvents DaneTwChW As DataGridView

    'Funkcja do wykonania kompleksowej instalacji procedur ustawiających profilowanie
    Private Function skrypt(ByVal oryginalna As Boolean, Optional ByVal PytajSie As Boolean = True, Optional ByVal transTmp As SqlTransaction = Nothing) As Boolean
        ' oryginalna True restores the original procedures and False installs the profiling ones;
        ' PytajSie controls the confirmation prompt and the final message; transTmp lets a caller
        ' run everything in its own transaction. nazwaskryptu holds the current step's script name
        ' for the error texts.
        Dim nazwaskryptu As String

        ' Every early exit returns False: a declined prompt, a failed licence check or a failed
        ' BeginTransaction.
        skrypt = False
        If PytajSie Then
            ' DefaultButton2 preselects No, so pressing Enter cancels.
            If MsgBox("Czy na pewno chcesz " & IIf(oryginalna, "odinstalować", "zainstalować") & " skrypty profilowania" & NewLine(1) & "dla podmiotu: " & GTStruct.GTNazwaPodmiotu & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Pytanie") = MsgBoxResult.No Then
                Exit Function
            End If
        End If

        ' The licence check runs before the status text changes and before any transaction opens,
        ' so a refusal leaves nothing to restore.
        If SprawdzLicencjeUstawienia(transTmp) = False Then
            Exit Function
        End If

        ' Saved here and put back at the end, and also on the BeginTransaction failure path.
        Dim TextMem As String = lb_Status.Text
        lb_Status.Text = "Instalacja procedur profilowania dokumentów: " & If(oryginalna, "Przywracam oryginalne skrypty", "Instaluję skrypty profilowania")
        ' Refresh plus DoEvents lets the status strip repaint before the long SQL run blocks the
        ' UI thread.
        SS1.Refresh()
        Application.DoEvents()

        Dim Wersja As Integer = GTStruct.GTWersja


        Dim trans As SqlTransaction
        ' With no transaction passed in, the method opens one on GTStruct.SqlConn and must end it
        ' itself below; a passed-in transaction is only used, never committed or rolled back here.
        If transTmp Is Nothing Then
            Try
                trans = GTStruct.SqlConn.BeginTransaction()
            Catch ex As Exception
                blad("Błąd rozpoczęcia transakcji", ex)
                lb_Status.Text = TextMem
                ' The status text is restored here because the restore at the end is never reached
                ' from this exit.
                Exit Function
            End Try
        Else
            trans = transTmp
        End If

        ' Starts True, so when restoring, the skipped view step still lets the grid steps run.
        ' Each later step is gated on this flag, so the first failing sql_Exec stops all steps
        ' after it.
        Dim success As Boolean = True
        Dim SkryptSQL() As String

        'dla danych podmiotów trzeba poprawić dane widoku
        If oryginalna = False Then
            ' In demo mode the view script carries the token RRRR/YY/MM, which every statement
            ' gets replaced with the day after demodata, formatted with Dt2StrPolska.
            If Demo10dni Then
                nazwaskryptu = "DEMO_TWORZENIE_WIDOKU_KH_OPIEKUN"
                ' CzytajSkrpytSQL reads a script that does not depend on the database version, by
                ' name, as an array of statements.
                SkryptSQL = SQLSkryptyTabeleStale.CzytajSkrpytSQL(nazwaskryptu)
                For i As Integer = 0 To SkryptSQL.Length - 1
                    SkryptSQL(i) = SkryptSQL(i).Replace("RRRR/YY/MM", dt2str(demodata.AddDays(+1), Daty2StrEnum.Dt2StrPolska))
                Next
            Else
                nazwaskryptu = "TWORZENIE_WIDOKU_KH_OPIEKUN"
                SkryptSQL = SQLSkryptyTabeleStale.CzytajSkrpytSQL(nazwaskryptu)
            End If


            ' An empty script array is reported but leaves success unchanged, so the chain goes
            ' on.
            If SkryptSQL.Length > 0 Then
                success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Tworzenia Widoku", trans)
            Else
                blad("Brak skryptu tabel/widoków, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
            End If
        End If

        If success Then
            'teraz skrypt Profilowania GRID Zamówień
            nazwaskryptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(oryginalna, Wersja, 1)
            If String.IsNullOrEmpty(nazwaskryptu) Then
                blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID Zamówień" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
            Else
                ' CzytajSkrypt169 reads the named script as an array of statements; its third
                ' argument follows the direction here.
                SkryptSQL = CzytajSkrypt169(nazwaskryptu, True, oryginalna)

                If SkryptSQL.Length > 0 Then
                    success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Profilowania GRID Zamówień", trans)
                Else
                    blad("Brak skryptu Profilowania GRID Zamówień, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
                End If
            End If
        End If


        ' Same pattern as the step above with id 2; the steps with ids 4, 5, 9 and 10 below differ
        ' only in id and message.
        If success Then
            'teraz skrypt Profilowania GRID FS/FZ
            nazwaskryptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(oryginalna, Wersja, 2)
            If String.IsNullOrEmpty(nazwaskryptu) Then
                blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID FS/FZ" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
            Else
                SkryptSQL = CzytajSkrypt169(nazwaskryptu, True, oryginalna)

                If SkryptSQL.Length > 0 Then
                    success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Profilowania GRID FS/FZ", trans)
                Else
                    blad("Brak skryptu Profilowania GRID FS/FZ, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
                End If
            End If
        End If


        If success Then
            'teraz skrypt Profilowania GRID Zestawień sprzedaży
            nazwaskryptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(oryginalna, Wersja, 4)
            If String.IsNullOrEmpty(nazwaskryptu) Then
                blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID Zestawień sprzedaży" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
            Else
                SkryptSQL = CzytajSkrypt169(nazwaskryptu, True, oryginalna)

                If SkryptSQL.Length > 0 Then
                    success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Profilowania GRID Zestawień sprzedaży", trans)
                Else
                    blad("Brak skryptu Profilowania GRID Zestawień sprzedaży, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
                End If
            End If
        End If


        If success Then
            'teraz skrypt Profilowania GRID Należności
            nazwaskryptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(oryginalna, Wersja, 5)
            If String.IsNullOrEmpty(nazwaskryptu) Then
                blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID Należności" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
            Else
                SkryptSQL = CzytajSkrypt169(nazwaskryptu, True, oryginalna)

                If SkryptSQL.Length > 0 Then
                    success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Profilowania GRID Należności", trans)
                Else
                    blad("Brak skryptu Profilowania GRID Należności, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
                End If
            End If
        End If


        If success Then
            'teraz skrypt Profilowania GRID Informatora Towarów
            nazwaskryptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(oryginalna, Wersja, 8)
            If String.IsNullOrEmpty(nazwaskryptu) Then
                blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID Informatora Towarów" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
            Else
                SkryptSQL = CzytajSkrypt169(nazwaskryptu, True, oryginalna)

                ' The rewrite applies only when installing, and only for the database whose NIP
                ' matches NIPGwiazdki, checked inside the same transaction.
                If oryginalna = False Then
                    'sprawdźmy czy Gwiazdka
                    If SprawdzNip(GTStruct.SqlConn, NIPGwiazdki, False, trans) Then
                        If String.IsNullOrEmpty(nazwaskryptu) Then
                            blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID Informatora Towarów Wersja z gwiazdkami" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
                        Else
                            ' This second copy is read with True as the third argument, the same
                            ' as the restore path, and is the base for the two rewritten
                            ' procedures.
                            Dim SkriptySQLWersjaZGwiazdkami() As String = CzytajSkrypt169(nazwaskryptu, True, True)
                            'tutaj trzeba dostosować jeszcze wersję pod gwiazdkę
                            Dim SkryptZmienInfTwRuch As String = ""
                            Dim SkryptZmienInfTwRuchOkres As String = ""

                            ' Each statement is scanned for the two procedures; if neither
                            ' appears, the collected texts stay empty.
                            For Each Linia As String In SkriptySQLWersjaZGwiazdkami
                                ' Requiring NewLine(1) right after the name keeps this test from
                                ' matching spSub_InfTwRuchOkres, whose name goes on with more
                                ' letters.
                                If Linia.Contains("PROCEDURE spSub_InfTwRuch" & NewLine(1)) Then
                                    ' The customer name is shown only when the document's party is
                                    ' in dbo.ralsaza_vwp_OpiekunProfil. Types 10, 11, 35 and 36
                                    ' check the recipient, all other types check the payer, and a
                                    ' NULL id is turned into -2 before the test. Otherwise the
                                    ' name becomes asterisks.
                                    SkryptZmienInfTwRuch = Linia.Replace("ISNULL(h.adrh_nazwa,'') AS adrh_nazwa",
                                                                      "CASE WHEN  ((d.dok_typ NOT IN (10,11,35,36) AND ISNULL (d.dok_PlatnikId,-2) IN (SELECT kh_id FROM dbo.ralsaza_vwp_OpiekunProfil)  ) OR (d.dok_typ IN (10,11,35,36) AND ISNULL (d.dok_OdbiorcaId,-2) IN (SELECT kh_id FROM dbo.ralsaza_vwp_OpiekunProfil)  )) THEN ISNULL(h.adrh_nazwa,'') ELSE CAST ('***********' as varchar) END AS adrh_nazwa")
                                End If
                                If Linia.Contains("PROCEDURE spSub_InfTwRuchOkres") Then
                                    ' Same replacement as above, applied to the Okres procedure.
                                    SkryptZmienInfTwRuchOkres = Linia.Replace("ISNULL(h.adrh_nazwa,'') AS adrh_nazwa",
                                                                      "CASE WHEN  ((d.dok_typ NOT IN (10,11,35,36) AND ISNULL (d.dok_PlatnikId,-2) IN (SELECT kh_id FROM dbo.ralsaza_vwp_OpiekunProfil)  ) OR (d.dok_typ IN (10,11,35,36) AND ISNULL (d.dok_OdbiorcaId,-2) IN (SELECT kh_id FROM dbo.ralsaza_vwp_OpiekunProfil)  )) THEN ISNULL(h.adrh_nazwa,'') ELSE CAST ('***********' as varchar) END AS adrh_nazwa")
                                End If
                            Next

                            ' Substitution happens only when both procedures were found; if either
                            ' is missing, SkryptSQL runs unchanged.
                            If SkryptZmienInfTwRuch.Length > 0 AndAlso SkryptZmienInfTwRuchOkres.Length > 0 Then
                                'coś znaleźliśmy to możemy tutaj przekopiować do SkryptSQL
                                For i As Integer = 0 To SkryptSQL.Length - 1
                                    ' Uses the same name tests as the scan, so each rewritten text
                                    ' replaces the statement of the matching procedure.
                                    If SkryptSQL(i).Contains("PROCEDURE spSub_InfTwRuch" & NewLine(1)) Then
                                        SkryptSQL(i) = SkryptZmienInfTwRuch
                                    End If

                                    If SkryptSQL(i).Contains("PROCEDURE spSub_InfTwRuchOkres") Then
                                        SkryptSQL(i) = SkryptZmienInfTwRuchOkres
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If

                If SkryptSQL.Length > 0 Then
                    ' Runs the statements as they stand after any substitution above, on the same
                    ' transaction.
                    success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Profilowania GRID Informatora Towarów", trans)
                Else
                    blad("Brak skryptu Profilowania GRID Informatora Towarów, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
                End If
            End If
        End If


        If success Then
            'teraz skrypt Profilowania GRID Informatora Kontrahentów
            nazwaskryptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(oryginalna, Wersja, 9)
            If String.IsNullOrEmpty(nazwaskryptu) Then
                blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID Informatora Kontrahentów" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
            Else
                SkryptSQL = CzytajSkrypt169(nazwaskryptu, True, oryginalna)

                If SkryptSQL.Length > 0 Then
                    success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Profilowania GRID Informatora Kontrahentów", trans)
                Else
                    blad("Brak skryptu Profilowania GRID Informatora Kontrahentów, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
                End If
            End If
        End If


        If success Then
            'teraz skrypt Profilowania GRID Dokumentów Magazynowych
            nazwaskryptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(oryginalna, Wersja, 10)
            If String.IsNullOrEmpty(nazwaskryptu) Then
                blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID Dokumentów Magazynowych" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
            Else
                SkryptSQL = CzytajSkrypt169(nazwaskryptu, True, oryginalna)

                If SkryptSQL.Length > 0 Then
                    success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Profilowania GRID Dokumentów Magazynowych", trans)
                Else
                    blad("Brak skryptu Profilowania GRID PZ/WZ, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
                End If
            End If
        End If

        'teraz skrypty zmian TD
        If Wersja >= 6900 Then
            lb_Status.Text = "Instalacja procedur profilowania towarów: " & If(oryginalna, "Przywracam oryginalne skrypty", "Instaluję skrypty profilowania")

            If success Then
                'teraz skrypt Profilowania GRID List Towarów
                nazwaskryptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(oryginalna, Wersja, 17)
                If String.IsNullOrEmpty(nazwaskryptu) Then
                    blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID List Towarów" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
                Else
                    SkryptSQL = CzytajSkrypt169(nazwaskryptu, True, oryginalna)

                    If SkryptSQL.Length > 0 Then
                        success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Profilowania GRID List Towarów", trans)
                    Else
                        blad("Brak skryptu Profilowania GRID List Towarów, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
                    End If
                End If
            End If

            If success Then
                'teraz skrypt Profilowania GRID Instynktu Towarów
                nazwaskryptu = SQLSkryptyTabeleWersja.znajdz_wersje_skryptu(oryginalna, Wersja, 18)
                If String.IsNullOrEmpty(nazwaskryptu) Then
                    blad("Baza: " & GTStruct.GTNazwaPodmiotu & " - brak skryptu Profilowania GRID Instynktu Towarów" & vbNewLine & "Dla tej wersji GT: 1." & Wersja.ToString() & vbNewLine & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje)
                Else
                    SkryptSQL = CzytajSkrypt169(nazwaskryptu, True, oryginalna)

                    If SkryptSQL.Length > 0 Then
                        success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Profilowania GRID Instynktu Towarów", trans)
                    Else
                        blad("Brak skryptu Profilowania GRID Instynktu Towarów, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
                    End If
                End If
            End If

        End If


        ' Only when restoring, and only after every earlier step succeeded, the PORZUC_MODYFIKACJE
        ' script runs as the last SQL step.
        If success And oryginalna Then
            'dla wersji oryginalnej trzeba porzucić modyfikacje
            nazwaskryptu = "PORZUC_MODYFIKACJE"
            SkryptSQL = SQLSkryptyTabeleStale.CzytajSkrpytSQL(nazwaskryptu)

            If SkryptSQL.Length > 0 Then
                success = sql_Exec(GTStruct.SqlConn, True, SkryptSQL, "Błąd wykonania skryptów SQL Porzucania modyfikacji", trans)
            Else
                blad("Brak skryptu Profilowania GRID tabel/widoków, pomimo jego deklaracji dla wersji GT: " & Wersja.ToString() & vbNewLine & "Nazwa skryptu:" & nazwaskryptu)
            End If
        End If

        'instalacja transformat
        If success Then

            ' Transformations are installed only for the NIPGwiazdki database, checked again
            ' inside the transaction.
            If SprawdzNip(GTStruct.SqlConn, NIPGwiazdki, False, trans) Then
                Dim nazwadef As String
                Dim nazwatransf As String

                ' The definition file depends on the direction, org when restoring and new when
                ' installing; both directions install the same transformation file.
                If oryginalna Then
                    nazwadef = "gtdef.org.trc"
                    nazwatransf = "gttrans.new.trc"
                Else
                    nazwadef = "gtdef.new.trc"
                    nazwatransf = "gttrans.new.trc"
                End If

                ' The definition goes into dbo.gt_Definicja first, and the transformation into
                ' dbo.gt_Transformacja only if that succeeded; each call gets the file name, the
                ' target table and two column names.
                success = InstalujTransformateF9(nazwadef, "dbo.gt_Definicja", "gtd_Definicja", "gtd_ObiektId", trans)

                If success Then
                    success = InstalujTransformateF9(nazwatransf, "dbo.gt_Transformacja", "gtt_Transformacja", "gtt_ObiektId", trans)
                End If
            End If

        End If

        ' Commit or rollback happens only for a transaction this method opened; with a caller's
        ' transaction, the returned value tells the caller which to do.
        If transTmp Is Nothing Then
            If success Then
                Try
                    trans.Commit()
                Catch ex As Exception
                    blad("Błąd zatwierdzenia transakcji skryptów", ex)
                    ' A failed commit turns the result to False, so the configuration flag is not
                    ' written and no success message appears.
                    success = False
                End Try
            Else
                Try
                    trans.Rollback()
                Catch ex As Exception
                    blad("Błąd przywrócenia transakcji skryptów", ex)
                End Try
            End If
        End If


        If success Then
            ' VBool2 records the installed state: True after an install, False after a restore. It
            ' is written with the same transaction object.
            konf.VBool2 = Not oryginalna
            konf.WriteConfig(Nothing, trans)
        End If

        ' The success message appears only on interactive runs and is shown through blad.
        If success And PytajSie Then blad(IIf(oryginalna, "Odinstalowano procedury...", "Zainstalowano procedury..."))

        skrypt = success

        ' Restored on every path that got past the licence check; the BeginTransaction failure
        ' path restores it earlier.
        lb_Status.Text = TextMem
        SS1.Refresh()
        Application.DoEvents()
    End Function


    Private Sub mgx_combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mgx_combo.SelectedIndexChanged
        ' Nothing happens until loaded is True.
        If loaded = False Then Exit Sub
        If zapisane = False Then
            ' Resetting the selection below raises this event again; since SelectedIndex then
            ' equals PracId, this line ends the nested call without a second prompt.
            If mgx_combo.SelectedIndex = PracId Then Exit Sub
            If MsgBox("Nie zapisane są aktualne ustawienia. Kontynuować ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Profile GT") = MsgBoxResult.No Then
                mgx_combo.SelectedIndex = PracId
                Exit Sub
            End If
        End If
        ' PracId is the index the prompt above falls back to, so it changes only after the switch
        ' is accepted.
        PracId = mgx_combo.SelectedIndex
        ' Reload order: the grids first, then the day limits, then LoadOgraniczenieWyst.
        opiekun_cecha_db()
        Me.LoadOgraniczenieDni()
        Me.LoadOgraniczenieWyst()

    End Sub

    Private Sub opiekun_cecha_db()

        ' DataSource is cleared first because a DataGridView refuses Rows.Clear while it is
        ' data-bound.
        DaneOpN.DataSource = Nothing
        DaneOpW.DataSource = Nothing
        DaneOpN.Rows.Clear()
        DaneOpN.Columns.Clear()
        DaneOpW.Rows.Clear()
        DaneOpW.Columns.Clear()

        DaneChN.DataSource = Nothing
        DaneChW.DataSource = Nothing
        DaneChN.Rows.Clear()
        DaneChN.Columns.Clear()
        DaneChW.Rows.Clear()
        DaneChW.Columns.Clear()

        DaneTwGrN.DataSource = Nothing
        DaneTwGrW.DataSource = Nothing
        DaneTwGrN.Rows.Clear()
        DaneTwGrN.Columns.Clear()
        DaneTwGrW.Rows.Clear()
        DaneTwGrW.Columns.Clear()

        DaneTwChN.DataSource = Nothing
        DaneTwChW.DataSource = Nothing
        DaneTwChN.Rows.Clear()
        DaneTwChN.Columns.Clear()
        DaneTwChW.Rows.Clear()
        DaneTwChW.Columns.Clear()

        ' Binding follows this call, so the grids show the tables as they stand once it returns.
        Me.opiekun_cecha_db_load()

        ' Each pair gets its table, fill sizing, its first two columns hidden and a caption on the
        ' third column.
        DaneOpN.DataSource = DtOpN
        DaneOpW.DataSource = DtOpW

        DaneOpW.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DaneOpN.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        ' Assumes each bound table has at least three columns; with fewer, Columns.Item(2) throws.
        DaneOpN.Columns.Item(0).Visible = False
        DaneOpN.Columns.Item(1).Visible = False
        DaneOpN.Columns.Item(2).HeaderText = "Opiekun"

        DaneOpW.Columns.Item(0).Visible = False
        DaneOpW.Columns.Item(1).Visible = False
        DaneOpW.Columns.Item(2).HeaderText = "Opiekun"

        DaneChN.DataSource = DtChN
        DaneChW.DataSource = DtChW

        DaneChN.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DaneChW.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        DaneChN.Columns.Item(0).Visible = False
        DaneChN.Columns.Item(1).Visible = False
        DaneChN.Columns.Item(2).HeaderText = "Cecha"

        DaneChW.Columns.Item(0).Visible = False
        DaneChW.Columns.Item(1).Visible = False
        DaneChW.Columns.Item(2).HeaderText = "Cecha"

        ' Each bound table, including the group and characteristic ones, needs a visible column
        ' named uz_login, because setting CurrentCell on a missing or hidden column throws. The
        ' Rows.Count test skips empty tables.
        If DaneOpW.Rows.Count > 0 Then
            DaneOpW.CurrentCell = DaneOpW.Rows(0).Cells("uz_login")
        End If
        If DaneOpN.Rows.Count > 0 Then
            DaneOpN.CurrentCell = DaneOpN.Rows(0).Cells("uz_login")
        End If
        If DaneChW.Rows.Count > 0 Then
            DaneChW.CurrentCell = DaneChW.Rows(0).Cells("uz_login")
        End If
        If DaneChN.Rows.Count > 0 Then
            DaneChN.CurrentCell = DaneChN.Rows(0).Cells("uz_login")
        End If

        DaneTwGrN.DataSource = DtTwGrN
        DaneTwGrW.DataSource = DtTwGrW

        DaneTwGrW.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DaneTwGrN.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        DaneTwGrN.Columns.Item(0).Visible = False
        DaneTwGrN.Columns.Item(1).Visible = False
        DaneTwGrN.Columns.Item(2).HeaderText = "Grupa"

        DaneTwGrW.Columns.Item(0).Visible = False
        DaneTwGrW.Columns.Item(1).Visible = False
        DaneTwGrW.Columns.Item(2).HeaderText = "Grupa"

        DaneTwChN.DataSource = DtTwChN
        DaneTwChW.DataSource = DtTwChW

        DaneTwChN.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DaneTwChW.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        DaneTwChN.Columns.Item(0).Visible = False
        DaneTwChN.Columns.Item(1).Visible = False
        DaneTwChN.Columns.Item(2).HeaderText = "Cecha"

        DaneTwChW.Columns.Item(0).Visible = False
        DaneTwChW.Columns.Item(1).Visible = False
        DaneTwChW.Columns.Item(2).HeaderText = "Cecha"

        If DaneTwGrW.Rows.Count > 0 Then
            DaneTwGrW.CurrentCell = DaneTwGrW.Rows(0).Cells("uz_login")
        End If
        If DaneTwGrN.Rows.Count > 0 Then
            DaneTwGrN.CurrentCell = DaneTwGrN.Rows(0).Cells("uz_login")
        End If
        If DaneTwChW.Rows.Count > 0 Then
            DaneTwChW.CurrentCell = DaneTwChW.Rows(0).Cells("uz_login")
        End If
        If DaneTwChN.Rows.Count > 0 Then
            DaneTwChN.CurrentCell = DaneTwChN.Rows(0).Cells("uz_login")
        End If

    End Sub

    ''' <summary>
    ''' Loads five day limits for the employee selected in mgx_combo from dbo.ralsaza_OpiekunDni
    ''' into the checkbox and number pairs of the FSFZ, ZKZD, MAG, ROZ and ZST areas.
    ''' </summary>
    Private Sub LoadOgraniczenieDni()
        ' This local PracId hides the form field of the same name and holds the uz_id text, not
        ' the combo index.
        Dim PracId As String
        Dim dt As New DataTable
        Dim res As Boolean
        Dim lDni As Integer

        ' With no selection, all five boxes are unchecked and the method ends; the number fields
        ' and zapisane keep their values.
        If mgx_combo.SelectedIndex >= 0 Then
            PracId = pracownicy.Rows(mgx_combo.SelectedIndex).Item("uz_id").ToString.Trim
        Else
            Me.ch_dni_FSFZ.Checked = False
            Me.ch_dni_ZKZD.Checked = False
            Me.ch_dni_MAG.Checked = False
            Me.ch_dni_ROZ.Checked = False
            Me.ch_dni_ZST.Checked = False
            Exit Sub
        End If

        ' The uz_id text is appended to the WHERE clause, and only the first returned row is read.
        res = sql_Select(GTStruct.SqlConn, True, dt, "SELECT pd_DniSprzedZakup, pd_DniZamowienia, pd_DniMagazyn, pd_DniRozrachunki, pd_DniZestawienia FROM [dbo].[ralsaza_OpiekunDni] " &
                         "WHERE pd_idUzytkownika=" & PracId, "Błąd odczytu informacji o blokadzie ilosci dni")
        ' A failed query, a missing row or NULL all give -1, which means no limit.
        If res AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("pd_DniSprzedZakup")) Then
            lDni = dt.Rows(0).Item("pd_DniSprzedZakup")
        Else
            lDni = -1
        End If

        ' Only values from 0 to 999 count as a limit. For example, 30 checks ch_dni_FSFZ and shows
        ' 30, while -1 or 1000 unchecks it and shows 0.
        If lDni >= 0 AndAlso lDni < 1000 Then
            'Nakładam ograniczenie
            Me.ch_dni_FSFZ.Checked = True
            Me.num_dni_FSFZ.Value = lDni
        Else
            Me.ch_dni_FSFZ.Checked = False
            Me.num_dni_FSFZ.Value = 0
        End If

        ' The same read-and-range rule repeats for the remaining four columns.
        If res AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("pd_DniZamowienia")) Then
            lDni = dt.Rows(0).Item("pd_DniZamowienia")
        Else
            lDni = -1
        End If

        If lDni >= 0 AndAlso lDni < 1000 Then
            'Nakładam ograniczenie
            Me.ch_dni_ZKZD.Checked = True
            Me.num_dni_ZKZD.Value = lDni
        Else
            Me.ch_dni_ZKZD.Checked = False
            Me.num_dni_ZKZD.Value = 0
        End If

        If res AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("pd_DniMagazyn")) Then
            lDni = dt.Rows(0).Item("pd_DniMagazyn")
        Else
            lDni = -1
        End If

        If lDni >= 0 AndAlso lDni < 1000 Then
            'Nakładam ograniczenie
            Me.ch_dni_MAG.Checked = True
            Me.num_dni_MAG.Value = lDni
        Else
            Me.ch_dni_MAG.Checked = False
            Me.num_dni_MAG.Value = 0
        End If

        If res AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("pd_DniRozrachunki")) Then
            lDni = dt.Rows(0).Item("pd_DniRozrachunki")
        Else
            lDni = -1
        End If

        If lDni >= 0 AndAlso lDni < 1000 Then
            'Nakładam ograniczenie
            Me.ch_dni_ROZ.Checked = True
            Me.num_dni_ROZ.Value = lDni
        Else
            Me.ch_dni_ROZ.Checked = False
            Me.num_dni_ROZ.Value = 0
        End If

        If res AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("pd_DniZestawienia")) Then
            lDni = dt.Rows(0).Item("pd_DniZestawienia")
        Else
            lDni = -1
        End If

        If lDni >= 0 AndAlso lDni < 1000 Then
            'Nakładam ograniczenie
            Me.ch_dni_ZST.Checked = True
            Me.num_dni_ZST.Value = lDni
        Else
            Me.ch_dni_ZST.Checked = False
            Me.num_dni_ZST.Value = 0
        End If

        ' The form counts as saved only when the query succeeded; this runs after all controls are
        ' set.
        If res Then
            Me.zapisane = True
        End If

    End Sub

End Class
