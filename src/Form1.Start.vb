' Runs the program's startup sequence when the main form is first shown, and holds helpers that
' write profiling data into the Insert GT database. Form1_Shown is a chain of gates: database
' choice and login, license read, a check that only user 1 runs it, a version check shared between
' stations through konf.VInt10, loading of the fixed and GT-version-specific SQL script files,
' license and demo checks, a one-time conversion of configurations stored before version 220623,
' and final table and form setup. Most failed gates end the process, calling ZamknijSQL first once
' the connection exists. The helpers share GTStruct.SqlConn and take an optional transaction, so
' the conversion can run them as one unit.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Xml
Imports Wspolne_RALSAZA.Wspolne_RALSAZA
Imports Wspolne_RALSAZA.SQL_Wspolne
Imports Wspolne_RALSAZA.Wspolne_FirmyDB


Partial Public Class Form1



    ''' <summary>
    ''' Each step below depends on state set by the one before it: GTStruct gets its connection and
    ''' user, konf is loaded, the script tables are filled, and the Demo and Liczba_Stanowisk flags
    ''' are set. Reordering the steps would leave later calls working on empty state.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim fm_konf_baza As New fm_konfiguracja_bazy
        Dim okno_loguj As GT_Login
        Dim SQLSkryptFileAktualizacja As String
        Dim KomunikatBlad As String = ""
        Dim PokazPrzyciskWWW As Boolean = False
        Dim Tabela As New DataTable

        ' The form is activated and repainted, and pending messages are pumped, so the window is
        ' drawn before the blocking database and dialog work starts.
        Activate()
        Refresh()
        Application.DoEvents()


        ' The update checker is set up early because its NewProgramVersion is read further down,
        ' both for the new-version icon and in the unsupported-GT branch.
        NowaWersja.Init(Reg_Proj_Update_Url, Reg_Proj_XML, ProgramNumer, True, Nothing, Nothing, Nothing, Nothing, 0, 0, "", Nothing)
        LicInfo.SetUpMenu(PomocToolStripMenuItem)
        Application.DoEvents()


        ' Jesli nie zalogowano ostatnio to zrob to teraz
        If Not fm_konf_baza.Init(Me, fm_konfiguracja_bazy.RodzajUzyciaEnum.RunTimeDB_User, Reg_Proj, Reg_Proj_XML, fm_konfiguracja_bazy.RodzajBazLoginEnum.COM_NON_F9, "", "", "", False, fm_konfiguracja_bazy.ZapiszWybranaBazeEnum.NieZapisujWybranejBazy) Then
            ' The connection is not set up yet, so the process ends without calling ZamknijSQL.
            Application.DoEvents()
            End
        End If

        ' When com_dll is false, the database dialog is shown and the user id is set to -1. That
        ' forces the GT_Login dialog further down. Otherwise the credentials come straight from
        ' fm_konf_baza.
        If Not fm_konf_baza.com_dll Then
            fm_konf_baza.ShowDialog(Me)
            GTStruct.GTUserId = -1
        Else
            GTStruct.GTUserId = fm_konf_baza.com_GTUserID
            GTStruct.GTUserNazwiskoImie = fm_konf_baza.com_GTUserNazwiskoImie
            GTStruct.GTUserHaslo = fm_konf_baza.com_GTUserPasswd
        End If


        ' A cancelled or failed configuration dialog ends the program before any SQL connection
        ' exists.
        If fm_konf_baza.fmResult = False Then
            End
        End If

        ' The chosen database settings are copied into GTStruct before the dialog is disposed,
        ' since UstawSQL then builds the connection from GTStruct.
        fm_konf_baza.UstawSQLDaneBaza(GTStruct)
        fm_konf_baza.Dispose()

        If UstawSQL(GTStruct, Reg_Proj, Me) = False Then
            ZamknijSQL()
            End
        End If


        ' Sprawdzenie i wczytanie licencji
        If LicInfo.ReadLicenseDB(GTStruct.SqlConn, False, "", False) = False Then
            ZamknijSQL()
            End
        End If


        ' The login dialog runs only when no user came from fm_konf_baza. Its Init returning
        ' False, or a negative fmResult, ends the program.
        If GTStruct.GTUserId = -1 Then
            okno_loguj = New GT_Login
            If okno_loguj.Init(GTStruct.SqlConn, Reg_Proj_XML, False, -1, "") = True Then
                okno_loguj.ShowDialog(Me)
                If okno_loguj.fmResult >= 0 Then
                    GTStruct.GTUserNazwiskoImie = okno_loguj.GTNazwiskoImie
                    GTStruct.GTUserId = okno_loguj.GTUserId
                    GTStruct.GTUserHaslo = okno_loguj.GTHaslo
                    GTStruct.GTMagazynId = okno_loguj.GTMagazynId
                    GTStruct.GTKasaId = okno_loguj.GTKasaId
                    lb_Status.Text = "Zalogowano: " & GTStruct.GTUserNazwiskoImie
                Else
                    ZamknijSQL()
                    End
                End If
            Else
                ZamknijSQL()
                End
            End If
        End If

        ' The new-version icon only signals that a newer build is available; startup carries on.
        If NowaWersja.NewProgramVersion > Reg_Proj_Wersja_Int Then
            pic_NowaWersja.Visible = True
        End If


        ' Only the user with id 1 may run the program; every other id exits here.
        If GTStruct.GTUserId <> 1 Then
            blad("Program może być tylko uruchamiany przez Szefa", Nothing, Nothing, Nothing)
            ZamknijSQL()
            End
        End If


        ' Sprawdza czy Konfiguracja istnieje
        konf = New Konfiguracja_RALSAZA(GTStruct.SqlConn, 1, ProgramNumer, Nothing)
        ' The first run on a database writes default flags and stamps the current build into
        ' VInt10, so the version checks below then see equal numbers.
        If (Not konf.ConfigurationExists(Nothing)) Then
            konf.VBool1 = False
            konf.VBool2 = False
            konf.VBool3 = False
            konf.VBool4 = False
            konf.VBool5 = True
            konf.VBool6 = False
            konf.VBool7 = False
            konf.VInt10 = Reg_Proj_Wersja_Int
            konf.WriteConfig(Nothing, Nothing)
        End If


        ' The stored version is captured before the checks below overwrite it. The one-time
        ' conversion further down needs the value as it was before this start; a negative stored
        ' value also counts as older than 220623 there.
        Dim w_prog As Integer = konf.VInt10


        ' A negative stored version is replaced by this build without asking. The prompt for an
        ' older stored version below then does not fire.
        If konf.VInt10 < 0 Then
            konf.VInt10 = Reg_Proj_Wersja_Int
            konf.WriteConfig(Nothing, Nothing)

            ' The notice about the contractor-visibility option is shown only for GT versions 3900
            ' and up. The same threshold gates BlokadaKontrahentowFiltr in the conversion.
            If (GTStruct.GTWersja >= 3900) Then
                MsgBox("Uwaga !!!!" & Environment.NewLine &
                    "Zainstalowano nową wersję programu Profilowanie GRID, w której zaszły zmiany." & Environment.NewLine & Environment.NewLine &
                    "Aby włączyć opcję ograniczenia widoczności kontrahentów na listach, należy przejść do Menu Program->Konfiguracja Programu i zaznaczyć odpowiednią opcję" & Environment.NewLine &
                    "Ograniecznia widoczności będą włączane/wyłączane w.g. ustawień w konfiguracji programu")
            End If

        End If

        ' When the stored version is older and the user confirms, this build's number is stored.
        ' Stations still on older builds will then get the prompt for a newer stored version.
        If konf.VInt10 < Reg_Proj_Wersja_Int Then
            ' Default button 2 makes No the default answer. Declining closes the connection and
            ' exits without updating VInt10.
            If (MsgBox("Uwaga !!!" & Environment.NewLine &
                       "Uruchomiono nowszą wersję programu. Zaleca się aktualizację programu na wszystkich stanowiskach. Czy kontynuować ?",
                       vbYesNo + vbQuestion + vbDefaultButton2, "Pytanie aktualizacja programu") = MsgBoxResult.Yes) Then
                ' jestli kontynuowac
                konf.VInt10 = Reg_Proj_Wersja_Int
                konf.WriteConfig(Nothing, Nothing)
            Else
                ZamknijSQL()
                End
            End If

        End If


        ' A stored version newer than this build means another station already ran a newer build.
        ' Only an explicit No ends the program; Yes continues with VInt10 left unchanged.
        If konf.VInt10 > Reg_Proj_Wersja_Int Then
            If (MsgBox("Uwaga !!!" & Environment.NewLine &
                       "Uruchomiono starszą wersję programu, niż ostatnio uruchamiana na innych stanowiskach (wersja: " & konf.VInt10.ToString & "). Mogą wystąpić problemy w działaniu. Zaleca się aktualizację programu na wszystkich stanowiskach. Czy kontynuować ?",
                       vbYesNo + vbQuestion + vbDefaultButton2, "Pytanie aktualizacja programu") = MsgBoxResult.No) Then
                ZamknijSQL()
                End

            End If

        End If


        Try
            ' The Skrypty folder lies in the executable's directory: for C:\Prog\Grid.exe it is
            ' C:\Prog\Skrypty.
            SQLSkryptKatalog = Path.Combine(Application.StartupPath, "Skrypty")
            SQLSkryptFileStaly = Path.Combine(SQLSkryptKatalog, "profil_grid.sql.trc")
            ' A missing fixed script file closes the connection and exits from inside the Try.
            If (File.Exists(SQLSkryptFileStaly)) = False Then
                blad("Brak pliku ze skryptami SQL: " & SQLSkryptFileStaly, Nothing, Nothing, Nothing)
                ZamknijSQL()
                End
            End If
        Catch ex As Exception
            ' If building the path throws, the current directory is used instead, and the file's
            ' existence is not checked again here.
            SQLSkryptKatalog = Path.Combine(System.IO.Directory.GetCurrentDirectory, "Skrypty")
            SQLSkryptFileStaly = Path.Combine(SQLSkryptKatalog, "profil_grid.sql.trc")
        End Try


        ' The fixed script table is loaded first, because it is what resolves the
        ' GT-version-specific script file name just below.
        If (SQLSkryptyTabeleStale.Init_Skrypty_SQL_Tabele(SQLSkryptFileStaly, ProgramNumer, False, Nothing)) = False Then
            blad("Błąd ładowania skryptów SQL", Nothing, Nothing, Nothing)
            ZamknijSQL()
            End
        End If

        ' An empty result means no script file matches the installed GT version. That, or a GT
        ' version above Reg_Proj_MaxGTVersion, leads into the block that always ends the program.
        SQLSkryptFileAktualizacja = SQLSkryptyTabeleStale.znajdz_wersje_skryptu(False, GTStruct.GTWersja, 14)

        ' The message is built in layers: update-check failure, no newer build, or a newer build
        ' that does or does not support this GT version. The leading unsupported-version sentence
        ' is then prepended at the end.
        If SQLSkryptFileAktualizacja.Trim.Length = 0 OrElse GTStruct.GTWersja > Reg_Proj_MaxGTVersion Then
            Dim prog_ok_wersja As Boolean = False

            If (NowaWersja.UpdateInfoVersion()) Then
                If (NowaWersja.NewProgramVersion > Reg_Proj_Wersja_Int) Then
                    PokazPrzyciskWWW = True

                    KomunikatBlad = "Dostępna jest do pobrania nowa wersja programu: " & NewLine(1) &
                       NowaWersja.NewProgramVersionDescription & NewLine(1) & NewLine(1)

                    ' Automatic update is chosen only when the installed GT version lies within
                    ' the new build's supported minimum and maximum, both ends inclusive.
                    If (NowaWersja.NewGTVersionMin <= GTStruct.GTWersja) AndAlso (NowaWersja.NewGTVersionMax >= GTStruct.GTWersja) Then
                        KomunikatBlad = KomunikatBlad &
                                        "Nowa wersja obsługuje posiadany Insert GT w wersji: 1." & GTStruct.GTWersja.ToString & NewLine(1) &
                                        "Aktualizacja programu rozpocznie się automatycznie"
                        ' aktualizacja programu
                        prog_ok_wersja = True

                    Else
                        KomunikatBlad = KomunikatBlad & "NIESTETY NOWA WERSJA PROGRAMU PROFILOWANIE GRID W DALSZYM CIĄGU NIE OBSŁUGUJE POSIADANEJ WERSJI Insert GT 1." & GTStruct.GTWersja.ToString & NewLine(1)
                    End If

                    ' When the new build needs a higher rights level than WersjaUprawenien, an
                    ' online license reload is tried. Depending on its result, the subscription
                    ' notice is added and automatic update is withdrawn.
                    If NowaWersja.NewProgramVersionRightsRequired > WersjaUprawenien Then
                        If (LicInfo.WczytajInternetLicenseDB(Nothing, False) = False) OrElse NowaWersja.NewProgramVersionRightsRequired <= WersjaUprawenien Then
                            KomunikatBlad = KomunikatBlad & NewLine(1) & NewLine(1) & "Uwaga !!!" & NewLine(1) & "Nowa wersja programu wymaga zakupuienia abonamentu na ulepsznia na kolejny rok lub wczytania nowej licencji" & NewLine(1)
                            prog_ok_wersja = False
                        End If
                    End If

                    ' Without automatic update, the user is told that the download page will open
                    ' after the message.
                    If prog_ok_wersja = False Then
                        KomunikatBlad = KomunikatBlad & NewLine(1) & "Po przeczytaniu tego komunikatu zostanie otworzona automatycznie strona z nową wersją programu." & NewLine(1)

                    End If


                Else
                    KomunikatBlad = KomunikatBlad & "Niestety nie ma obecnie dostępnej nowszej wersji programu."
                End If

            Else
                KomunikatBlad = "Nie udało się sprawdzić dostępności nowej wersji programu."
            End If


            KomunikatBlad = "Ta wersja programu Profilowanie GRID nie obsługuje zainstalowanej wersji Insert GT 1." & GTStruct.GTWersja.ToString & NewLine(1) &
                            KomunikatBlad
            blad(KomunikatBlad, Nothing, Nothing, Nothing)

            ' The menu handler performs the update when it is supported; otherwise the download
            ' page is opened. Errors starting the browser are swallowed, and every path ends the
            ' program.
            If (PokazPrzyciskWWW) Then
                If (prog_ok_wersja) Then
                    SprawdzCzyNowaWersjaToolStripMenuItem_Click(Nothing, Nothing)
                    ZamknijSQL()
                    End
                Else
                    If NowaWersja.ProgramUrlWWW.Length > 0 Then
                        Try
                            System.Diagnostics.Process.Start(NowaWersja.ProgramUrlWWW)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If

            ZamknijSQL()
            End

        End If


        ' The version-specific file name is resolved against the same Skrypty folder chosen above,
        ' including the current-directory fallback.
        SQLSkryptFileWersje = Path.Combine(SQLSkryptKatalog, SQLSkryptFileAktualizacja)

        Try
            If (File.Exists(SQLSkryptFileWersje)) = False Then
                blad("Brak pliku ze skryptami SQL dla tej wersji Insert GT 1." & GTStruct.GTWersja.ToString & ": " & SQLSkryptFileWersje, Nothing, Nothing, Nothing)
                ZamknijSQL()
                End
            End If
        Catch ex As Exception
            blad("Brak/Bład odczytu pliku ze skryptami SQL dla tej wersji Insert GT 1." & GTStruct.GTWersja.ToString & ": " & SQLSkryptFileWersje, Nothing, Nothing, Nothing)
            ZamknijSQL()
            End
        End Try


        If (SQLSkryptyTabeleWersja.Init_Skrypty_SQL_Tabele(SQLSkryptFileWersje, ProgramNumer, False, Nothing)) = False Then
            blad("Błąd ładowania skryptów SQL dla tej wersji Insert GT", Nothing, Nothing, Nothing)
            ZamknijSQL()
            End
        End If


        ' Sprawdzenie licencji
        lb_abonemant.Visible = False
        ' SprawdzNip is read as true when the database's tax number matches the given value. Here
        ' a match with BadNIP reports missing rights and closes the connection.
        If SprawdzNip(GTStruct.SqlConn, BadNIP, False, Nothing) = True Then
            blad("Brak uprawnień do uruchamiania najnowszej wersji programu. Proszę opłacić abonament.", Nothing, Nothing, Nothing)
            ZamknijSQL()
        End If

        ' Without a match on OkNip the run is treated as demo. The check just below can clear that
        ' again.
        If SprawdzNip(GTStruct.SqlConn, OkNip, False, Nothing) = False Then
            Demo = True
        End If

        ' Sprawdzenie czy wersja OK
        Demo10dni = False
        If Demo = True Then
            ' Either of the two fixed demo tax numbers grants full access: rights level 9999,
            ' Liczba_Stanowisk 255, and Demo cleared.
            If (SprawdzNip(GTStruct.SqlConn, "111-11-11-111", False, Nothing) OrElse SprawdzNip(GTStruct.SqlConn, "1234567890", False, Nothing)) = True Then
                ' Jesli tak, podmiot DEMO ma dostep bez ograniczen
                lb_demo.Visible = True
                WersjaUprawenien = 9999
                Liczba_Stanowisk = 255
                Demo = False
            End If
        End If


        ' Sprawdzenie czy wersja OK
        If Demo = True AndAlso WersjaDoPisania = False Then
            ' Wersja testowa, zostlo wymuszone, aby nie uruchamiac programu

            Demo10dni = Konfiguracja_RALSAZA.SprawdzWersjaDemoCzasowa(ProgramNumer,
                       Demo, WersjaDoPisania, WersjaUprawenien,
                       GTStruct.SqlConn, Reg_Proj,
                       demodata, Licencja_Numer, lb_demo, OkNip, False,
                       "<c><b>Aktywowano czasową wersję próbną programu <RegProj></b><cr>" &
                       "Wersja DEMO aktywna do dnia: <DemoData><cr>" &
                       "<cr>" &
                       "Po minięciu okresu testowego funkcjonalność programu zostanie wyłączona. Zaleca się wtedy uruchomienie programu i odinstalowanie procedur profilowania.<cr>" &
                       "<cr>" &
                       "W przypadku zakupu pełnej wersji programu, po jego instalacji należy ponownie zainstalować procedury profilowania,<cr>" &
                       "aby uaktywnić pełną wersję programu. Aby to zrobić należy wybrać z MENU Program->Zainstaluj procedury profilowania.",
                       "<c><b>Uruchomiono wersję testową programu.</b><cr>" &
                       "Program będzie działał bez ograniczeń do dnia: <DemoData>",
                       "<c><b>Uruchomiono wersję DEMO programu. Minął czas testowy.</b><cr>" &
                       "Można jedynie odinstalować procedury profilowania<cr>" &
                       "<cr>" &
                       "Program bez ograniczeń można testować dla podmiotu DEMO o numerze NIP 111-11-11-111")
            ' A still-valid time-limited demo is capped at 15 for Liczba_Stanowisk. The message
            ' templates passed above use placeholders such as <RegProj> and <DemoData>, plus
            ' formatting tags.
            If Demo10dni Then Liczba_Stanowisk = 15
            ' Sprawdzony czas na licenji 10dni, trzeba sprawdzic restart

            If LicInfo.LicencjaZaktualizowanaWymaganyRestart Then
                MsgBox("Restart")
            End If

        Else
            ' WersjaUprawenien is read as YYMM. For example, 2306 gives year 2000+23 and month 6,
            ' and DaysInMonth sets the day to 30, the month's last day. The value 9999 marks
            ' unlimited rights and skips this branch.
            If WersjaUprawenien < 9999 Then
                ' sprawdziz, czy abonament wygasl
                Dim tmp_rok As Integer
                Dim tmp_miesiac As Integer
                Dim tmp_dt As Date

                tmp_rok = CInt(Int(WersjaUprawenien / 100) + 2000)
                tmp_miesiac = WersjaUprawenien Mod 100
                tmp_dt = New Date(tmp_rok, tmp_miesiac, DateTime.DaysInMonth(tmp_rok, tmp_miesiac))

                ' Only the date parts of today are compared, so the subscription counts as active
                ' through its whole last day.
                If tmp_dt >= New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day) Then
                    lb_abonemant.Text = "Abonament na ulepszenia aktywny do " & dt2str(tmp_dt, Daty2StrEnum.Dt2StrPolska)
                    lb_abonemant.ForeColor = Color.ForestGreen
                Else
                    lb_abonemant.Text = "Abonament na ulepszenia programu WYGASŁ !!!!"
                    lb_abonemant.ForeColor = Color.Red
                End If

                ' Pokazanie info o licjencji
                lb_demo.Visible = False
                lb_abonemant.Visible = True
            End If

        End If


        ' A demo whose time has run out only uninstalls the profiling procedures and then exits.
        If Demo = True Then
            ' Nie uaktualniac - tylko odinstalowac procedury
            OdinstalujProceduryProfilowaniaToolStripMenuItem_Click(Nothing, Nothing)
            ZamknijSQL()
            End

        End If

        Dim SQLTrans As SqlClient.SqlTransaction
        Dim SkryptOk As Boolean


        ' Configurations stored before 220623 are converted in one transaction: module flags,
        ' reinstalled scripts, the contractor filter, and removal of the uninstall extension row.
        ' Any failure rolls everything back and ends the program.
        If w_prog < 220623 Then
            ' Zmiana konfiguracji/dodanie dodatkowych skryptow
            SQLTrans = GTStruct.SqlConn.BeginTransaction()

            ' Liczba_Stanowisk is read as bit flags here. Zero or bit 1 turns on VBool5. Bit 2,
            ' with at least one row in the days-profiling table, turns on VBool6. Bit 4, with at
            ' least one row in the goods-profiling table, turns on VBool4. For example, 6 leaves
            ' VBool5 and VBool1 false and tests both tables.
            If Liczba_Stanowisk = 0 OrElse (Liczba_Stanowisk And 1) = 1 Then
                konf.VBool5 = True
            Else
                konf.VBool5 = False
                konf.VBool1 = False
            End If

            ' The SQL first checks that the table exists, so a database without it returns no rows
            ' and the flag is set to false instead of raising an error.
            If ((Liczba_Stanowisk And 2) = 2) AndAlso
               (sql_Select(GTStruct.SqlConn, True, Tabela, "if exists (select * from sysobjects where id = object_id('[dbo].[ralsaza_OpiekunDni]') and xtype = 'U') SELECT TOP 1 pd_idUzytkownika FROM [dbo].[ralsaza_OpiekunDni]", "Błąd sprawdzania konfiguracji Profilowania Dokumentów Dni", SQLTrans, 1500, Nothing) = True) _
                AndAlso (Tabela.Rows.Count > 0) Then
                konf.VBool6 = True
            Else
                konf.VBool6 = False
            End If

            If ((Liczba_Stanowisk And 4) = 4) AndAlso
               (sql_Select(GTStruct.SqlConn, True, Tabela, "if exists (select * from sysobjects where id = object_id('[dbo].[ralsaza_TowaryProfil]') and xtype = 'U') SELECT TOP 1 pf_IdObiektu FROM [dbo].[ralsaza_TowaryProfil]", "Błąd sprawdzania konfiguracji Profilowania Towarów", SQLTrans, 1500, Nothing) = True) _
                AndAlso (Tabela.Rows.Count > 0) Then
                konf.VBool4 = True
            Else
                konf.VBool4 = False
            End If

            konf.VBool7 = False


            SkryptOk = skrypt(True, False, SQLTrans)

            If SkryptOk AndAlso (GTStruct.GTWersja >= 3900) Then
                BlokadaKontrahentowFiltr(True, False, SQLTrans, True)
            End If

            If SkryptOk Then
                ' SkryptOdinstalowaniaGT_Skasuj returns an empty string on success, which maps to
                ' SkryptOk True.
                SkryptOk = String.IsNullOrEmpty(SkryptOdinstalowaniaGT_Skasuj(SQLTrans))
            End If

            If SkryptOk Then
                Try
                    ' A commit exception is ignored and startup continues as if it had succeeded.
                    SQLTrans.Commit()
                Catch ex As Exception
                    ' Nic, zignorowac
                End Try
            Else
                Try
                    SQLTrans.Rollback()
                Catch ex As Exception
                End Try
                blad("Błąd konwersji konfiguracji do wersji programu 220623", Nothing, Nothing, Nothing)
                ZamknijSQL()
                End
            End If
        End If

        ' The last gates check the tables, fill the form and verify the license settings.
        ' ColorProfile runs only after all of them pass.
        If sprawdz_tbl() = False Then
            ZamknijSQL()
            End
        End If

        If (init_form()) = False Then
            ZamknijSQL()
            End
        End If

        If (SprawdzLicencjeUstawienia(Nothing)) = False Then
            ZamknijSQL()
            End
        End If


        ColorProfile()


    End Sub

    ''' <summary>
    ''' Encodes the string as UTF-8 bytes. That is the form in which the uninstall scripts are
    ''' stored in the binary columns.
    ''' </summary>
    Public Shared Function StrToByteArray(ByVal str As String) As Byte()
        Dim encoding As New System.Text.UTF8Encoding()
        Return encoding.GetBytes(str)
    End Function

    ''' <summary>
    ''' Decrypts a file from the Skrypty folder and stores it in NazwaPolaSQL of every row where
    ''' NazwaPolaWhereSQL = 1. The table and column names are concatenated into the statement, so
    ''' they must be plain SQL identifiers; only the data is passed as a parameter.
    ''' </summary>
    Private Function InstalujTransformateF9(ByVal NazwaPliku As String, ByVal NazwaTabeliSQL As String,
                                            ByVal NazwaPolaSQL As String, ByVal NazwaPolaWhereSQL As String,
                                            ByVal trans As System.Data.SqlClient.SqlTransaction) As Boolean
        ' Starts as an empty array, so the parameter never receives Nothing; it is filled only by
        ' a successful decryption.
        Dim TransformaBinDane As Byte() = {}
        Dim ddsz As Deszyfruj_Szyfruj
        Dim cmd As System.Data.SqlClient.SqlCommand

        Dim Ret As Boolean

        ddsz = New Deszyfruj_Szyfruj(Path.Combine(SQLSkryptKatalog, NazwaPliku), Form1.ProgramNumer, False, Nothing)

        ' A return value of 0 is taken as successful decryption; any other value skips the
        ' database write and reports an error.
        If ddsz.DeszyfrujToByte(TransformaBinDane) = 0 Then
            ' Poprawny odszyfrowanie, wstawic zapytanie SQL

            Try
                cmd = New SqlClient.SqlCommand()
                cmd.Connection = GTStruct.SqlConn
                cmd.Transaction = trans
                cmd.CommandType = CommandType.Text
                cmd.CommandTimeout = 600
                cmd.CommandText = "UPDATE " & NazwaTabeliSQL & " SET " & NazwaPolaSQL & "=@ParamTrans WHERE " & NazwaPolaWhereSQL & "=1"
                ' The data is sent as a binary Image parameter sized to the decrypted length, so
                ' the bytes are stored unchanged rather than as text.
                cmd.Parameters.Add("@ParamTrans", SqlDbType.Image, TransformaBinDane.Length).Value = TransformaBinDane
                cmd.ExecuteNonQuery()
                Ret = True
            Catch ex As Exception
                blad("Bład zapisu do bazy danych transformaty SQL. Opis błędu: " & ex.Message, Nothing, Nothing, Nothing)
                Ret = False
            End Try
        Else
            blad("Nie udało się zdeszyfrować transformaty F9", Nothing, Nothing, Nothing)
            Ret = False
        End If
        Return Ret
    End Function


    ''' <summary>
    ''' Stores two scripts in the fixed extension row of pd_RozszerzeniaUzytkownika: one run before
    ''' a GT conversion and one run after it, where the second deletes the row itself. The row is
    ''' written when it is missing, or when Wymus is True. It returns an empty string on success and
    ''' an error text otherwise.
    ''' </summary>
    Private Function SkryptOdinstalowaniaGT(ByVal Wymus As Boolean, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As String
        Dim Ret As String = ""
        Dim Tabela As New DataTable
        Dim cmd_insert As String
        Dim tmp_lb_status As String
        Dim skrybody As String
        Dim skryidentyfikator As String
        Dim SkryBinExec As Byte()
        Dim SkryBinDelete As Byte()


        ' The status text is saved here and restored at the end, so the temporary message does not
        ' replace the caller's status.
        tmp_lb_status = lb_Status.Text
        lb_Status.Text = "Instalacja procedur odinstalowania skryptów w przypadku aktualizacji Insert GT"
        SS1.Refresh()
        Application.DoEvents()


        skryidentyfikator = ""
        ' When the database's 'wer' extended property exists, a guard is built that raises an
        ' error if that property later differs. Single quotes are doubled to keep the value a
        ' valid SQL literal.
        If sql_Select(GTStruct.SqlConn, True, Tabela, "SELECT LTRIM (RTRIM (CONVERT(sysname, value))) as pd_Wersja from sys.extended_properties where class_desc = 'DATABASE' and name = 'wer'",
                                                      "Błąd sprawdzania wersji bazy danych", trans, 1500, Nothing) = True AndAlso Tabela.Rows.Count = 1 Then
            skryidentyfikator = If(IsDBNull(Tabela.Rows(0)("pd_Wersja")), "", Tabela.Rows(0)("pd_Wersja").ToString)
            If skryidentyfikator.Length > 0 Then
                skryidentyfikator = "if ((select LTRIM (RTRIM (CONVERT(sysname, value))) as pd_Wersja from sys.extended_properties where class_desc = 'DATABASE' and name = 'wer')<>'" & skryidentyfikator.Replace("'", "''") & "') RAISERROR('Profilowanie GRID: Prosze przed aktualizacja Insert GT odinstalowac procedury profilowania', 16, 1)" & NewLine(1) & "GO" & NewLine(1) & NewLine(1)
            End If

        End If


        If sql_Select(GTStruct.SqlConn, True, Tabela, "SELECT ru_id FROM dbo.pd_RozszerzeniaUzytkownika WHERE ru_id='{1F3FE7F9-689F-4D36-87D1-A7631DB783E6}'",
                      "Błąd sprawdzania tabeli rozszerzeń", trans, 1500, Nothing) = True Then

            ' Przygtowac komendy aktualizacji/wstawienia do pd_RozszerzeniaUzytkownika
            If Tabela.Rows.Count > 0 Then
                cmd_insert = "UPDATE dbo.pd_RozszerzeniaUzytkownika SET " &
                             "ru_SkryptPrzedKonwersja=@cgp1, " &
                             "ru_SkryptPoKonwersji=@cgp2 " &
                             "WHERE ru_id=" & str2sqlQuot(Tabela.Rows(0)("ru_id").ToString.Trim, False)
            Else
                cmd_insert = "INSERT INTO dbo.pd_RozszerzeniaUzytkownika " &
                         "(ru_Id, ru_Nazwa, ru_Opis, ru_WersjaZainstalowania, ru_WersjaRozszerzenia, " &
                         "ru_SkryptPrzedKonwersja, ru_SkryptPoKonwersji) VALUES " &
                         "('{1F3FE7F9-689F-4D36-87D1-A7631DB783E6}','Profilowanie GRID','Profilowanie GRID','1.0','1.0'," &
                         "@cgp1,@cgp2)"
            End If

            skrybody = SkryptyDoDeinstalacji()
            ' With no uninstall body, the stored script only raises the error, so the conversion
            ' stops until the procedures are removed by hand.
            If skrybody.Length > 0 Then
                skrybody = skryidentyfikator & skrybody
            Else
                skrybody = "RAISERROR('Profilowanie GRID: Prosze przed aktualizacja Insert GT odinstalowac procedury profilowania', 16, 1)" &
                    NewLine(1) & "GO" & NewLine(1) &
                    NewLine(1)
            End If

            SkryBinExec = StrToByteArray(skrybody)
            SkryBinDelete = StrToByteArray("DELETE FROM dbo.pd_RozszerzeniaUzytkownika WHERE ru_id='{1F3FE7F9-689F-4D36-87D1-A7631DB783E6}'" & NewLine(1) &
                    "GO" & NewLine(1) &
                    NewLine(1))


            ' Wyexekowac zapytanie o update/insert rozszerzeń

            If (Tabela.Rows.Count = 0) Or (Tabela.Rows.Count > 0 And Wymus = True) Then
                Dim cmd_tmp As SqlClient.SqlCommand

                Try
                    cmd_tmp = New SqlClient.SqlCommand
                    cmd_tmp.Connection = GTStruct.SqlConn
                    cmd_tmp.Transaction = trans
                    cmd_tmp.CommandTimeout = 1300
                    cmd_tmp.CommandType = CommandType.Text
                    cmd_tmp.Parameters.Clear()
                    cmd_tmp.CommandText = cmd_insert
                    cmd_tmp.Parameters.Add("@cgp1", System.Data.SqlDbType.Image)
                    cmd_tmp.Parameters("@cgp1").Direction = System.Data.ParameterDirection.Input
                    cmd_tmp.Parameters("@cgp1").Value = SkryBinExec
                    cmd_tmp.Parameters.Add("@cgp2", System.Data.SqlDbType.Image)
                    cmd_tmp.Parameters("@cgp2").Direction = System.Data.ParameterDirection.Input
                    cmd_tmp.Parameters("@cgp2").Value = SkryBinDelete

                    cmd_tmp.ExecuteNonQuery()
                    cmd_tmp.Dispose()

                Catch ex As Exception
                    Ret = "Błąd zapisu danych do konwersji bazy. Opis: " & ex.Message
                End Try
            End If

        Else
            Ret = "Bład sprawdzania rozszerzenia."
        End If

        ' The restore runs on every path, including after a failed write, because the catch only
        ' records the message.
        lb_Status.Text = tmp_lb_status
        SS1.Refresh()
        Application.DoEvents()

        Return Ret
    End Function

    ''' <summary>
    ''' Deletes the fixed extension row, using the caller's transaction when one is given. It
    ''' returns an empty string on success or the exception message otherwise. The startup
    ''' conversion relies on that empty string to decide whether to commit.
    ''' </summary>
    Private Function SkryptOdinstalowaniaGT_Skasuj(Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As String
        Dim Ret As String = ""
        Dim cmd_delete As String
        Dim SqlCmd As SqlClient.SqlCommand

        cmd_delete = "DELETE FROM dbo.pd_RozszerzeniaUzytkownika WHERE ru_id='{1F3FE7F9-689F-4D36-87D1-A7631DB783E6}'"
        Try

            SqlCmd = New System.Data.SqlClient.SqlCommand
            SqlCmd.Connection = GTStruct.SqlConn
            SqlCmd.Transaction = trans
            SqlCmd.CommandTimeout = 1300
            SqlCmd.CommandType = CommandType.Text
            SqlCmd.Parameters.Clear()
            SqlCmd.CommandText = cmd_delete
            SqlCmd.ExecuteNonQuery()
            SqlCmd.Dispose()

        Catch ex As Exception
            Ret = "Błąd zapisu danych do konwersji bazy. Opis: " & ex.Message
        End Try

        Return Ret
    End Function

End Class
