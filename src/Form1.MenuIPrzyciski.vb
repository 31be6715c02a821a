' Sets up the database objects the program needs, answers the menu commands and drives the buttons
' that move rows between paired grids. sprawdz_tbl runs inside one SqlTransaction on
' GTStruct.SqlConn. It checks for each of its tables and its view through sysobjects and creates
' any that are missing from named scripts. Only when the view had to be created does it also run
' the extra setup scripts. It then commits if every step succeeded and rolls back otherwise. Each
' pair of grids has Usun/Dodaj buttons that call KopiujPozycjeGrid in opposite directions, and
' double-click handlers that reuse those buttons. The copy buttons share one pattern: fill a
' WybierzPrac dialog from load_prac_dt, then save the profile for every row ticked in column 1.
Imports System.Data.SqlClient
Imports Wspolne_RALSAZA
Partial Public Class Form1

#Region "deklaracje"

#If RALSAZA_32 Then
    ''' <summary>
    ''' This value is compiled when RALSAZA_32 is defined, so that build passes a different Reg_Proj
    ''' to the database configuration dialog than the default build.
    ''' </summary>
    Public Const Reg_Proj As String = "Profilowanie Grid 32bit"
#Else
    Public Const Reg_Proj As String = "Profilowanie Grid"
#End If

#Region "sprawdz tbl"

    ''' <summary>
    ''' Returns True only when the transaction began, the first SkryptOdinstalowaniaGT call returned
    ''' a blank message, every check and create step succeeded and the commit went through; any
    ''' other path returns False.
    ''' </summary>
    Private Function sprawdz_tbl() As Boolean
        Dim rezultat As Boolean
        Dim ok As Boolean
        Dim dt As DataTable = New DataTable
        Dim skrypty() As String
        Dim komunikat As String
        Dim tr As SqlTransaction
        Try
            ' Every later query gets tr, so all checks and creations join this one transaction and
            ' are kept or undone together.
            tr = GTStruct.SqlConn.BeginTransaction()
        Catch ex As Exception
            blad("Błąd rozpoczęcia transakcji.", Nothing, Nothing, Nothing)
            Return False
        End Try
        ' A non-blank message from SkryptOdinstalowaniaGT means failure: the transaction is rolled
        ' back here and none of the checks below run.
        komunikat = SkryptOdinstalowaniaGT(False, tr)
        If komunikat.Trim.Length > 0 Then
            tr.Rollback()
            blad(komunikat, Nothing, Nothing, Nothing)
            rezultat = False
        Else
            ' The sysobjects query returns one row whose wynik is 1 if a user table (xtype 'U') of
            ' that name exists and 0 if not; the create script runs only when the query succeeded,
            ' returned exactly one row and wynik is 0.
            ok = sql_Select(GTStruct.SqlConn, True, dt, "if exists (select * from sysobjects where id = object_id('[dbo].[ralsaza_OpiekunProfil]') and xtype = 'U') Select 1 as wynik ELSE Select 0 as wynik", "Błąd sprawdzania tabeli profili dokumentów kontrahentów", tr, 1500, Nothing)
            ' If the table already exists, ok stays True and the next check still runs.
            If ok AndAlso dt.Rows.Count = 1 AndAlso dt.Rows(0)("wynik") = 0 Then
                skrypty = SQLSkryptyTabeleStale.CzytajSkrpytSQL("TWORZENIE_TABELI", False)
                ' An empty script array leaves ok unchanged, so a missing script counts as success
                ' rather than failure.
                If skrypty.Length > 0 Then
                    ok = sql_Exec(GTStruct.SqlConn, True, skrypty, "Błąd tworzenia własnych tabel programu Profilowania Dokumentów Kontrahenci", tr, Nothing, 1500)
                End If
            End If
            ' AndAlso short-circuits, so once ok is False no further sysobjects query is sent; the
            ' same dt receives each check's result.
            If ok AndAlso sql_Select(GTStruct.SqlConn, True, dt, "if exists (select * from sysobjects where id = object_id('[dbo].[ralsaza_OpiekunDni]') and xtype = 'U') Select 1 as wynik ELSE Select 0 as wynik", "Błąd sprawdzania tabeli profili dokumentów dni", tr, 1500, Nothing) AndAlso dt.Rows.Count = 1 AndAlso dt.Rows(0)("wynik") = 0 Then
                skrypty = SQLSkryptyTabeleStale.CzytajSkrpytSQL("TWORZENIE_TABELI_DNI", False)
                If skrypty.Length > 0 Then
                    ok = sql_Exec(GTStruct.SqlConn, True, skrypty, "Błąd tworzenia własnych tabel programu Profilowania Dokumentów dni", tr, Nothing, 1500)
                End If
            End If
            If ok AndAlso sql_Select(GTStruct.SqlConn, True, dt, "if exists (select * from sysobjects where id = object_id('[dbo].[ralsaza_DokWystawilProfil]') and xtype = 'U') Select 1 as wynik ELSE Select 0 as wynik", "Błąd sprawdzania tabeli profili dokumentów wg wystawiającego", tr, 1500, Nothing) AndAlso dt.Rows.Count = 1 AndAlso dt.Rows(0)("wynik") = 0 Then
                skrypty = SQLSkryptyTabeleStale.CzytajSkrpytSQL("TWORZENIE_TABELI_WYST", False)
                If skrypty.Length > 0 Then
                    ok = sql_Exec(GTStruct.SqlConn, True, skrypty, "Błąd tworzenia własnych tabel programu Profilowania Dokumentów Wystawiajacy", tr, Nothing, 1500)
                End If
            End If
            If ok AndAlso sql_Select(GTStruct.SqlConn, True, dt, "if exists (select * from sysobjects where id = object_id('[dbo].[ralsaza_TowaryProfil]') and xtype = 'U') Select 1 as wynik ELSE Select 0 as wynik", "Błąd sprawdzania tabeli profili towarów", tr, 1500, Nothing) AndAlso dt.Rows.Count = 1 AndAlso dt.Rows(0)("wynik") = 0 Then
                skrypty = SQLSkryptyTabeleStale.CzytajSkrpytSQL("TWORZENIE_TABELI_TW", False)
                If skrypty.Length > 0 Then
                    ok = sql_Exec(GTStruct.SqlConn, True, skrypty, "Błąd tworzenia własnych tabel programu Profilowania Towarów", tr, Nothing, 1500)
                End If
            End If
            ' This check uses xtype 'V' (view), and everything below it, including the extra setup
            ' scripts and the "Zainicjowano" message, runs only when the view is missing; if the
            ' view already exists the method just commits.
            If ok AndAlso sql_Select(GTStruct.SqlConn, True, dt, "if exists (select * from sysobjects where id = object_id('[dbo].[ralsaza_vwp_OpiekunProfil]') and xtype = 'V') Select 1 as wynik ELSE Select 0 as wynik", "Błąd sprawdzania widoku profili", tr, 1500, Nothing) AndAlso dt.Rows.Count = 1 AndAlso dt.Rows(0)("wynik") = 0 Then
                ' In the Demo10dni case every script line has its "RRRR/YY/MM" placeholder
                ' replaced with demodata plus one day, formatted with Dt2StrPolska, before the
                ' scripts are executed.
                If Demo10dni Then
                    skrypty = SQLSkryptyTabeleStale.CzytajSkrpytSQL("DEMO_TWORZENIE_WIDOKU_KH_OPIEKUN", False)
                    For i As Integer = 0 To skrypty.Length - 1
                        skrypty(i) = skrypty(i).Replace("RRRR/YY/MM", dt2str(demodata.AddDays(1), Daty2StrEnum.Dt2StrPolska))
                    Next
                Else
                    skrypty = SQLSkryptyTabeleStale.CzytajSkrpytSQL("TWORZENIE_WIDOKU_KH_OPIEKUN", False)
                End If
                If skrypty.Length > 0 Then
                    ok = sql_Exec(GTStruct.SqlConn, True, skrypty, "Błąd tworzenia widoku profilowania dokumentów programu", tr, Nothing, 1500)
                End If
                If ok Then
                    ' skrypt's result overwrites ok, but the SkryptOdinstalowaniaGT(True) call
                    ' below runs whether or not skrypt succeeded; a non-blank message from it
                    ' forces ok to False.
                    ok = skrypt(False, False, tr)
                    komunikat = SkryptOdinstalowaniaGT(True, tr)
                    If komunikat.Trim.Length > 0 Then
                        blad(komunikat, Nothing, Nothing, Nothing)
                        ok = False
                    End If
                    ' BlokadaKontrahentowFiltr runs only when GTWersja is at least 3900 and
                    ' konf.VBool1 and konf.VBool5 are both set; for example, version 3899 skips it
                    ' while 3900 runs it.
                    If ok AndAlso GTStruct.GTWersja >= 3900 AndAlso konf.VBool1 AndAlso konf.VBool5 Then
                        ok = BlokadaKontrahentowFiltr(False, True, tr, False)
                    End If
                    If ok Then
                        ' This message appears before the commit below, so it is shown even if the
                        ' commit then fails.
                        info("Zainicjowano...")
                    End If
                End If
            End If
            ' The single commit or rollback point for every path that got past the first
            ' SkryptOdinstalowaniaGT call; an exception from either is reported and turns the
            ' result into False.
            Try
                If ok Then
                    tr.Commit()
                Else
                    tr.Rollback()
                End If
            Catch ex As Exception
                blad("Błąd zatwierdzenia transakcji startowej", ex, Nothing, Nothing)
                ok = False
            End Try
            rezultat = ok
        End If
        Return rezultat
    End Function

#End Region

#Region "menu"
    ''' <summary>
    ''' Opens the database connection dialog, seeded with the server, login, password and WinAuth
    ''' values held in GTStruct; the dialog is shown only if Init returns True, and it is disposed
    ''' in both cases.
    ''' </summary>
    Private Sub KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem.Click
        Dim fm As fm_konfiguracja_bazy = New fm_konfiguracja_bazy

        If fm.Init(Me, fm_konfiguracja_bazy.RodzajUzyciaEnum.zInnegoProgramu, Reg_Proj, Reg_Proj_XML, fm_konfiguracja_bazy.RodzajBazLoginEnum.LoginProgramowy, GTStruct.SqlSrv, GTStruct.SqlLogin, GTStruct.SqlHaslo, GTStruct.WinAuth, fm_konfiguracja_bazy.ZapiszWybranaBazeEnum.NieZapisujWybranejBazy) Then
            fm.ShowDialog(Me)
        End If
        fm.Dispose()
    End Sub

    ''' <summary>
    ''' Checks for a newer version, then confirms the user holds enough rights for it and asks for
    ''' confirmation. It downloads the update and, if the download succeeds, ends the process so the
    ''' update can proceed.
    ''' </summary>
    Private Sub SprawdzCzyNowaWersjaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SprawdzCzyNowaWersjaToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' When UpdateInfoVersion returns False the wait cursor is reset and an error is shown;
        ' nothing else runs.
        If Me.NowaWersja.UpdateInfoVersion() Then
            Me.Cursor = Cursors.Default
            ' Only a strictly greater NewProgramVersion counts as new; for example, 105 against
            ' 104 offers the update, while 104 against 104 shows the up-to-date message.
            If NowaWersja.NewProgramVersion > Reg_Proj_Wersja_Int Then
                Dim aktualizacja As Boolean = False
                Dim statusbarmemo As String
                ' When the new version needs more rights than WersjaUprawenien, the licence is
                ' reloaded and the comparison repeated; the update is allowed only if that reload
                ' succeeds and WersjaUprawenien is then high enough.
                If NowaWersja.NewProgramVersionRightsRequired > WersjaUprawenien Then
                    If LicInfo.WczytajInternetLicenseDB(Nothing, False) AndAlso NowaWersja.NewProgramVersionRightsRequired <= WersjaUprawenien Then
                        aktualizacja = True
                    Else
                        MsgBox("Jest dostępna nowa wersja programu." & vbCrLf & NowaWersja.NewProgramVersionDescription & vbCrLf & vbCrLf & "NIE MASZ UPRAWNIEŃ DO TEJ WERSJI PROGRAMU." & vbCrLf & "NALEŻY WYKUPIĆ AKTUALIZACJĘ!", MsgBoxStyle.OkOnly, "Informacja")
                    End If
                Else
                    aktualizacja = True
                End If
                If aktualizacja Then
                    Me.pic_NowaWersja.Visible = True
                    ' DoEvents lets the new-version icon repaint before the modal message box
                    ' blocks the UI thread.
                    Windows.Forms.Application.DoEvents()
                    ' DefaultButton2 makes "No" the default, so pressing Enter does not start an
                    ' update.
                    If MsgBox("Jest dostępna nowa wersja programu." & NewLine(1) & NowaWersja.NewProgramVersionDescription & NewLine(1) & NewLine(1) & "Czy zaktualizować program ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Informacja") = MsgBoxResult.Yes Then
                        statusbarmemo = Me.lb_Status.Text
                        Me.lb_Status.Text = "Aktualizacja programu"
                        Windows.Forms.Application.DoEvents()
                        ' pg1 is handed over to show download progress; if the download fails the
                        ' saved status text is put back and the form keeps running.
                        If Me.NowaWersja.DownloadUpdateFiles("", "", Me.pg1) Then
                            ' After UpdateMainProgram, End terminates the whole process at once,
                            ' so the Exit Sub after it is never reached.
                            Me.NowaWersja.UpdateMainProgram("Subiekt")
                            Windows.Forms.Application.DoEvents()
                            End
                            Exit Sub
                        Else
                            Me.lb_Status.Text = statusbarmemo
                        End If
                    End If
                End If
            Else
                MsgBox("Posiadasz aktualną wersję programu.", MsgBoxStyle.OkOnly, "Informacja")
            End If
        Else
            Me.Cursor = Cursors.Default
            blad("Bład sprawdzania nowej wersji programu !", Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Clicking the new-version icon checks rights against WersjaUprawenien without reloading the
    ''' licence, unlike the menu handler. If the rights are enough, it brings the form to the top
    ''' and reruns the menu check, which does not use its sender or e.
    ''' </summary>
    Private Sub pic_NowaWersja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_NowaWersja.Click
        If Me.NowaWersja.NewProgramVersionRightsRequired > WersjaUprawenien Then
            blad("Nowa wersja programu wymaga zakupienia aktualizacji." & vbCrLf & "Aktualizacja niemożliwa.", Nothing, Nothing, Nothing)
        Else
            MeTopMost(Me)
            SprawdzCzyNowaWersjaToolStripMenuItem_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub InstrukcjaObsługiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstrukcjaObsługiToolStripMenuItem.Click
        Dim NazwaPliku As String
        ' Builds the help file path from the folder of the executable path in command-line
        ' argument 0, with quotes stripped; if that folder is empty, the current directory is used
        ' instead.
        NazwaPliku = System.IO.Path.GetDirectoryName(Environment.GetCommandLineArgs(0).Replace(Chr(34), "").Trim)
        If String.IsNullOrEmpty(NazwaPliku) Then
            NazwaPliku = Environment.CurrentDirectory
        End If
        NazwaPliku = NazwaPliku & "\Instrukcja do Profile GRID.pdf"
        ' The length limit is checked before the file is opened; for example, a 249-character path
        ' is opened while a 250-character path is refused with a message.
        If NazwaPliku.Length < 250 Then
            Try
                If System.IO.File.Exists(NazwaPliku) Then
                    ' Process.Start opens the PDF with whatever program the system associates with
                    ' it; a failure is caught and reported.
                    Process.Start(NazwaPliku)
                Else
                    blad("Brak pliku z pomocą", Nothing, Nothing, Nothing)
                End If
            Catch ex As Exception
                blad("Błąd uruchomienia opisu", ex, Nothing, Nothing)
            End Try
        Else
            blad("Zbyt długa ścieżka-katalog dostępu do pliku pomocy" & vbCrLf & NazwaPliku, Nothing, Nothing, Nothing)
        End If
    End Sub
#End Region

#Region "kh Op"

    ''' <summary>
    ''' Usun moves entries from the W grid to the N grid and Dodaj moves them from N to W; the "A"
    ''' buttons differ only by passing True as the last argument to KopiujPozycjeGrid.
    ''' </summary>
    Private Sub bt_KhOpUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_KhOpUsun.Click
        KopiujPozycjeGrid(DaneOpW, DaneOpN, bt_KhOpUsun, False)
    End Sub

    Private Sub bt_KhOpDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_KhOpDodaj.Click
        KopiujPozycjeGrid(DaneOpN, DaneOpW, bt_KhOpDodaj, False)
    End Sub

    Private Sub bt_KhOpA_Usun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_KhOpA_Usun.Click
        KopiujPozycjeGrid(DaneOpW, DaneOpN, bt_KhOpA_Usun, True)
    End Sub

    Private Sub bt_KhOpA_Dodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_KhOpA_Dodaj.Click
        KopiujPozycjeGrid(DaneOpN, DaneOpW, bt_KhOpA_Dodaj, True)
    End Sub

    ''' <summary>
    ''' Copies the current settings to the workers ticked in the WybierzPrac dialog, one
    ''' zapisz_profil call per ticked row.
    ''' </summary>
    Private Sub bt_KhKopiuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_KhKopiuj.Click
        Dim zapisano As Boolean = False
        Dim sukces As Boolean = True
        Dim dt As DataTable
        Dim fm As WybierzPrac
        fm = New WybierzPrac
        ' When load_prac_dt returns Nothing the dialog is never shown and zapisano stays False, so
        ' no "Zapisane" tip appears.
        dt = load_prac_dt(450, 380, "Nie ma co zapisać", fm.dgvDanePrac, True)
        If Not dt Is Nothing Then
            fm.dgvDanePrac.DataSource = dt
            fm.ShowDialog(Me)
            ' Column 1 holds the tick and column 0 the id passed to the save call; a failed save
            ' sets sukces to False, but the loop goes on with the remaining rows.
            For Each row As DataRow In dt.Rows()
                If CBool(row(1)) Then
                    zapisano = True
                    ' The rows saved for each ticked worker come from DtOpN and DtChW, into
                    ' dbo.ralsaza_OpiekunProfil.
                    If Not zapisz_profil(CInt(row(0)), "dbo.ralsaza_OpiekunProfil", DtOpN, DtChW) Then
                        sukces = False
                    End If
                End If
            Next
        End If
        ' The rows are processed before anuluj is read, so a cancelled dialog still saves any
        ' ticked rows; cancelling only stops the tip from showing.
        If fm.anuluj Then
            sukces = False
        End If
        fm.Dispose()
        ' The tip on bt_ZapiszUstawienia appears only when at least one row was ticked and every
        ' save succeeded; both operands are plain Booleans, so And works like AndAlso here.
        If sukces And zapisano Then
            TipShowUni(bt_ZapiszUstawienia, ToolTip1, "Zapisane", True, 1.5D)
        End If
    End Sub
#End Region

#Region "kh Ch"

    ''' <summary>
    ''' The same four-button pattern as the kh Op region, applied to the DaneChW and DaneChN pair.
    ''' </summary>
    Private Sub bt_KhChUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_KhChUsun.Click
        KopiujPozycjeGrid(DaneChW, DaneChN, bt_KhChUsun, False)
    End Sub

    Private Sub bt_KhChDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_KhChDodaj.Click
        KopiujPozycjeGrid(DaneChN, DaneChW, bt_KhChDodaj, False)
    End Sub

    Private Sub bt_KhChA_Usun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_KhChA_Usun.Click
        KopiujPozycjeGrid(DaneChW, DaneChN, bt_KhChA_Usun, True)
    End Sub

    Private Sub bt_KhChA_Dodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_KhChA_Dodaj.Click
        KopiujPozycjeGrid(DaneChN, DaneChW, bt_KhChA_Dodaj, True)
    End Sub
#End Region

#Region "Tw"

    ''' <summary>
    ''' The same pattern for the DaneTwGrW and DaneTwGrN pair.
    ''' </summary>
    Private Sub bt_TwGr_Usun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TwGr_Usun.Click
        KopiujPozycjeGrid(DaneTwGrW, DaneTwGrN, bt_TwGr_Usun, False)
    End Sub

    Private Sub bt_TwGr_Dodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TwGr_Dodaj.Click
        KopiujPozycjeGrid(DaneTwGrN, DaneTwGrW, bt_TwGr_Usun, False)
    End Sub

    Private Sub bt_TwGrA_Usun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TwGrA_Usun.Click
        KopiujPozycjeGrid(DaneTwGrW, DaneTwGrN, bt_TwGr_Usun, True)
    End Sub

    Private Sub bt_TwGrA_Dodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TwGrA_Dodaj.Click
        KopiujPozycjeGrid(DaneTwGrN, DaneTwGrW, bt_TwGr_Usun, True)
    End Sub

    ''' <summary>
    ''' Uses the same flow as bt_KhKopiuj_Click, but saves DtTwGrN and DtTwChW into
    ''' dbo.ralsaza_TowaryProfil for each ticked worker.
    ''' </summary>
    Private Sub bt_TwKopiuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TwKopiuj.Click
        Dim zapisano As Boolean = False
        Dim sukces As Boolean = True
        Dim dt As DataTable
        Dim fm As WybierzPrac
        fm = New WybierzPrac
        dt = load_prac_dt(450, 380, "Nie ma co zapisać", fm.dgvDanePrac, True)
        If Not dt Is Nothing Then
            fm.dgvDanePrac.DataSource = dt
            fm.ShowDialog(Me)
            For Each row As DataRow In dt.Rows()
                If CBool(row(1)) Then
                    zapisano = True
                    If Not zapisz_profil(CInt(row(0)), "dbo.ralsaza_TowaryProfil", DtTwGrN, DtTwChW) Then
                        sukces = False
                    End If
                End If
            Next
        End If
        If fm.anuluj Then
            sukces = False
        End If
        fm.Dispose()
        If sukces And zapisano Then
            TipShowUni(bt_ZapiszUstawienia, ToolTip1, "Zapisane", True, 1.5D)
        End If
    End Sub

    ''' <summary>
    ''' The same pattern for the DaneTwChW and DaneTwChN pair; its fourth button is handled in the
    ''' Tw_Ch region below.
    ''' </summary>
    Private Sub bt_TwChUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TwChUsun.Click
        KopiujPozycjeGrid(DaneTwChW, DaneTwChN, bt_TwChA_Usun, False)
    End Sub

    Private Sub bt_TwChDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TwChDodaj.Click
        KopiujPozycjeGrid(DaneTwChN, DaneTwChW, bt_TwChA_Dodaj, False)
    End Sub

    Private Sub bt_TwChA_Usun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TwChA_Usun.Click
        KopiujPozycjeGrid(DaneTwChW, DaneTwChN, bt_TwChA_Usun, True)
    End Sub

#End Region

#Region "Ilosc dni"

    ''' <summary>
    ''' Each day-count checkbox enables its matching numeric field only while it is ticked; the same
    ''' holds for the four handlers below.
    ''' </summary>
    Private Sub ch_dni_FSFZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_dni_FSFZ.CheckedChanged
        Me.num_dni_FSFZ.Enabled = ch_dni_FSFZ.Checked
    End Sub

    Private Sub ch_dni_ZKZD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_dni_ZKZD.CheckedChanged
        Me.num_dni_ZKZD.Enabled = ch_dni_ZKZD.Checked
    End Sub

    Private Sub ch_dni_MAG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_dni_MAG.CheckedChanged
        Me.num_dni_MAG.Enabled = ch_dni_MAG.Checked
    End Sub

    Private Sub ch_dni_ROZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_dni_ROZ.CheckedChanged
        Me.num_dni_ROZ.Enabled = ch_dni_ROZ.Checked
    End Sub

    Private Sub ch_dni_ZST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_dni_ZST.CheckedChanged
        Me.num_dni_ZST.Enabled = ch_dni_ZST.Checked
    End Sub

    ''' <summary>
    ''' Uses the same selection-and-save flow as the other copy buttons, but calls zapisz_profilDni,
    ''' which needs only the worker id.
    ''' </summary>
    Private Sub bt_dni_kopiujPRC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_dni_kopiujPRC.Click
        Dim zapisano As Boolean = False
        Dim sukces As Boolean = True
        Dim dt As DataTable
        Dim fm As WybierzPrac
        fm = New WybierzPrac
        dt = load_prac_dt(450, 380, "Nie ma co zapisać", fm.dgvDanePrac, True)
        If Not dt Is Nothing Then
            fm.dgvDanePrac.DataSource = dt
            fm.ShowDialog(Me)
            For Each row As DataRow In dt.Rows()
                If CBool(row(1)) Then
                    zapisano = True
                    If Not zapisz_profilDni(CInt(row(0))) Then
                        sukces = False
                    End If
                End If
            Next
        End If
        If fm.anuluj Then
            sukces = False
        End If
        fm.Dispose()
        If sukces And zapisano Then
            TipShowUni(bt_ZapiszUstawienia, ToolTip1, "Zapisane", True, 1.5D)
        End If
    End Sub

#End Region

#Region "Opieku Wystaw"

    ''' <summary>
    ''' Uses the same selection-and-save flow, saving through zapisz_profilWyst for each ticked
    ''' worker id.
    ''' </summary>
    Private Sub bt_wyst_kopiujPRC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_wyst_kopiujPRC.Click
        Dim zapisano As Boolean = False
        Dim sukces As Boolean = True
        Dim dt As DataTable
        Dim fm As WybierzPrac
        fm = New WybierzPrac
        dt = load_prac_dt(450, 380, "Nie ma co zapisać", fm.dgvDanePrac, True)
        If Not dt Is Nothing Then
            fm.dgvDanePrac.DataSource = dt
            fm.ShowDialog(Me)
            For Each row As DataRow In dt.Rows()
                If CBool(row(1)) Then
                    zapisano = True
                    If Not zapisz_profilWyst(CInt(row(0))) Then
                        sukces = False
                    End If
                End If
            Next
        End If
        If fm.anuluj Then
            sukces = False
        End If
        fm.Dispose()
        If sukces And zapisano Then
            TipShowUni(bt_ZapiszUstawienia, ToolTip1, "Zapisane", True, 1.5D)
        End If


    End Sub

#End Region
#Region "Tw_Ch"

    ''' <summary>
    ''' Moves entries from DaneTwChN to DaneTwChW, passing True like the other "A" buttons.
    ''' </summary>
    Private Sub bt_TwChA_Dodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TwChA_Dodaj.Click
        KopiujPozycjeGrid(DaneTwChN, DaneTwChW, bt_TwChA_Dodaj, True)
    End Sub

#End Region

#Region "Zmiana 20140403"
    ''' <summary>
    ''' Double-clicking a row in the W grid moves it back, just like the remove button.
    ''' </summary>
    Private Sub DaneOpW_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DaneOpW.CellDoubleClick
        ' The handler ignores e, so the clicked row index is not passed on; KopiujPozycjeGrid
        ' works from the grid's own state, just as it does for the button.
        bt_KhOpUsun_Click(Nothing, Nothing)
    End Sub

    Private Sub DaneChW_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DaneChW.CellDoubleClick
        bt_KhChUsun_Click(Nothing, Nothing)
    End Sub

    Private Sub DaneChN_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DaneChN.CellDoubleClick
        ' Double-clicking an N grid works like its Dodaj button, moving entries to the matching W
        ' grid.
        bt_KhChDodaj_Click(Nothing, Nothing)
    End Sub

    Private Sub DaneOpN_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DaneOpN.CellDoubleClick
        bt_KhOpDodaj_Click(Nothing, Nothing)
    End Sub

    Private Sub DaneTwGrW_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DaneTwGrW.CellDoubleClick
        ' This reuses the goods-group Usun handler, so a double-click behaves exactly like that
        ' button.
        bt_TwGr_Usun_Click(Nothing, Nothing)
    End Sub

    Private Sub DaneTwGrN_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DaneTwGrN.CellDoubleClick
        ' Double-clicking in DaneTwGrN runs the Dodaj handler for the goods-group pair.
        bt_TwGr_Dodaj_Click(Nothing, Nothing)
    End Sub

    Private Sub DaneTwChW_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DaneTwChW.CellDoubleClick
        ' Double-clicking in DaneTwChW runs the Usun handler for that pair.
        bt_TwChUsun_Click(Nothing, Nothing)
    End Sub

    Private Sub DaneTwChN_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DaneTwChN.CellDoubleClick
        ' Double-clicking in DaneTwChN runs the Dodaj handler for that pair.
        bt_TwChDodaj_Click(Nothing, Nothing)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Shows the program configuration dialog, then rebuilds the procedures if the dialog set
    ''' ReinstallProcedury.
    ''' </summary>
    Private Sub KonfiguracjaPrgToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles KonfiguracjaPrgToolStripMenuItem.Click
        Dim fm As fm_konfiguracja = New fm_konfiguracja
        fm.ShowDialog()
        If fm.ReinstallProcedury Then
            'przebudowa procedur
            Dim odinstalowano As Boolean

            ' skrypt runs without a transaction (Nothing). Its result gates only the
            ' BlokadaKontrahentowFiltr call and SkryptOdinstalowaniaGT_Skasuj.
            odinstalowano = skrypt(True, False, Nothing)
            If odinstalowano AndAlso GTStruct.GTWersja >= 3900 Then
                BlokadaKontrahentowFiltr(True, False, Nothing, False)
            End If

            If odinstalowano Then
                SkryptOdinstalowaniaGT_Skasuj(Nothing)
            End If

            ' ZainstalujProcedury and ColorProfile run even when the skrypt call above returned
            ' False.
            ZainstalujProcedury(False)
            ColorProfile()
        End If
        ' The dialog is closed and disposed whether or not a rebuild took place.
        fm.Close()
        fm.Dispose()
    End Sub
End Class
