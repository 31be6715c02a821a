Imports System.IO
Imports Profilowanie_Grid

''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
<TestFixture>
Public Class TestyZasad
    Inherits TestFormy

    ''' <summary>
    ''' Sets the four configuration flags VBool5, VBool6, VBool7 and VBool4 from p, c, w and h, then
    ''' calls the form's PodmienProfilowanieSkrypt by name through Wywolaj and returns its text.
    ''' </summary>
    Private Function Flagi(ByVal p As Boolean, ByVal c As Boolean, ByVal w As Boolean, ByVal h As Boolean, ByVal tekst As String, ByVal oryginalna As Boolean) As String
        Form1.konf.VBool5 = p : Form1.konf.VBool6 = c : Form1.konf.VBool7 = w : Form1.konf.VBool4 = h
        Return CStr(Wywolaj(f, "PodmienProfilowanieSkrypt", tekst, oryginalna))
    End Function

    <Test>
    Public Sub PodmienProfilowanieSkrypt_RozwijaZnacznikiWgFlag()
        f = Uruchom()
        ' By the assertions below, the first marker gives "b" plus the letter of each flag that is
        ' on, and the second gives "x", plus "p" only when the first flag is on. For example, with
        ' c and h on the result is "AbCHZx.".
        Const znacznik As String = "A{{b|P|C|W|H}}Z{{x|p}}."
        ' With every flag off, both markers vanish, braces included.
        Assert.That(Flagi(False, False, False, False, znacznik, False), [Is].EqualTo("AZ."))
        Assert.That(Flagi(True, False, False, False, znacznik, False), [Is].EqualTo("AbPZxp."))
        Assert.That(Flagi(False, True, False, True, znacznik, False), [Is].EqualTo("AbCHZx."))
        Assert.That(Flagi(False, False, True, False, znacznik, False), [Is].EqualTo("AbWZx."))
        ' When oryginalna is True, every marker is removed whatever the flags are, which gives the
        ' same text as all flags off.
        Assert.That(Flagi(True, True, True, True, znacznik, True), [Is].EqualTo("AZ."))
        ' An empty pair of braces is not a marker and is returned as it stands, even with a flag
        ' on.
        Assert.That(Flagi(True, False, False, False, "A{{}}Z", False), [Is].EqualTo("A{{}}Z"))
    End Sub

    <Test>
    Public Sub SkryptyDoDeinstalacji_PusteGdyBrakJednegoSkryptu()
        f = Uruchom()
        Dim katalog As String = Path.Combine(Environment.CurrentDirectory, "Skrypty")
        Dim wersje As String = Path.Combine(katalog, "profil_grid_122_183.sql.trc"), stale As String = Path.Combine(katalog, "profil_grid.sql.trc")
        ' With both script sets fully loaded, the uninstall script contains the ALTER of
        ' spSub_InfTwRuchOkres, a DROP VIEW and batches split by GO lines.
        Assert.That(f.SkryptyDoDeinstalacji(), Does.Contain("ALTER PROCEDURE spSub_InfTwRuchOkres").And.Contains("DROP VIEW").And.Contains(vbCrLf & "GO" & vbCrLf))
        Dim bez As String = Path.GetTempFileName()
        Try
            ' Reloads the version scripts without the lines that start with "9;". The uninstall
            ' script must then be empty: one missing script cancels the whole script.
            File.WriteAllLines(bez, File.ReadAllLines(wersje).Where(Function(l) Not l.StartsWith("9;")))
            Form1.SQLSkryptyTabeleWersja.Init_Skrypty_SQL_Tabele(bez, Form1.ProgramNumer, False, Nothing)
            Assert.That(f.SkryptyDoDeinstalacji(), [Is].Empty)
            ' The full version set is put back before the constant set is cut, so that only one
            ' script is missing at a time.
            Form1.SQLSkryptyTabeleWersja.Init_Skrypty_SQL_Tabele(wersje, Form1.ProgramNumer, False, Nothing)
            File.WriteAllLines(bez, File.ReadAllLines(stale).Where(Function(l) Not l.StartsWith("7;")))
            Form1.SQLSkryptyTabeleStale.Init_Skrypty_SQL_Tabele(bez, Form1.ProgramNumer, False, Nothing)
            Assert.That(f.SkryptyDoDeinstalacji(), [Is].Empty)
        Finally
            ' Reloads both sets from their original files even when an assertion fails, so later
            ' tests in the process see every script.
            Form1.SQLSkryptyTabeleWersja.Init_Skrypty_SQL_Tabele(wersje, Form1.ProgramNumer, False, Nothing)
            Form1.SQLSkryptyTabeleStale.Init_Skrypty_SQL_Tabele(stale, Form1.ProgramNumer, False, Nothing)
            File.Delete(bez)
        End Try
    End Sub

    <Test>
    Public Sub BityLicencji_WylaczajaFunkcje_WProgramieIKonfiguracji()
        f = Uruchom()
        ' Each case gives Liczba_Stanowisk and then the expected VBool5, VBool6, VBool4 and
        ' VBool7. The tabs tb_kh, tb_dni, tb_tw and tb_wyst and the four dialog checkboxes are
        ' checked in that same order. With 5, only the first and third stay on.
        For Each przypadek As Object() In {New Object() {0, True, False, False, False}, New Object() {5, True, False, True, False}, New Object() {15, True, True, True, True}}
            Dim n As Integer = CInt(przypadek(0))
            Form1.Liczba_Stanowisk = n
            ' Everything is switched on first, so any False afterwards can only come from
            ' SprawdzLicencjeUstawienia.
            WlaczWszystko(f)
            Form1.konf.VBool1 = True
            Wywolaj(f, "SprawdzLicencjeUstawienia", New Object() {Nothing})
            Dim k = Form1.konf
            Assert.That({k.VBool5, k.VBool6, k.VBool4, k.VBool7}, [Is].EqualTo(przypadek.Skip(1).ToArray), "SprawdzLicencjeUstawienia " & n)
            ' VBool1 is not checked against the licence directly; it must simply end equal to
            ' VBool5.
            Assert.That(k.VBool1, [Is].EqualTo(k.VBool5), "VBool1 " & n)
            Assert.That({"tb_kh", "tb_dni", "tb_tw", "tb_wyst"}.Select(Function(t) Pole(Of TabPage)(f, t).Enabled), [Is].EqualTo(przypadek.Skip(1).ToArray), "zakładki " & n)
            ' All flags are turned on again before the dialog opens. The dialog must therefore
            ' disable and uncheck the boxes from Liczba_Stanowisk itself, and not just copy the
            ' configuration.
            k.VBool1 = True : k.VBool4 = True : k.VBool5 = True : k.VBool6 = True : k.VBool7 = True
            Using okno As New fm_konfiguracja
                okno.Show()
                Dim nazwy As String() = {"ch_OgraniczKhDok", "ch_OgraniczDokDni", "ch_OgraniczTw", "ch_OgraniczDokWyst"}
                Assert.That(nazwy.Select(Function(x) Kontrolka(Of CheckBox)(okno, x).Enabled), [Is].EqualTo(przypadek.Skip(1).ToArray), "fm_konfiguracja " & n)
                Assert.That(nazwy.Select(Function(x) Kontrolka(Of CheckBox)(okno, x).Checked), [Is].EqualTo(przypadek.Skip(1).ToArray), "fm_konfiguracja zaznaczenia " & n)
                okno.Close()
            End Using
        Next
    End Sub

    <Test>
    Public Sub LoadOgraniczenieDni_ZakresOd0Do999()
        f = Uruchom()
        ' In the order of typy, the row holds -1, 0, 999, 1000 and NULL. Only 0 and 999 come out
        ' checked and kept, so the accepted range is 0 to 999 inclusive. Any other value or NULL
        ' leaves the box off and the number at 0.
        Sql("INSERT INTO dbo.ralsaza_OpiekunDni VALUES (2, -1, 0, 999, 1000, NULL)")
        WybierzPracownika(f, 2)
        Dim typy As String() = {"FSFZ", "ZKZD", "MAG", "ROZ", "ZST"}
        Assert.That(typy.Select(Function(t) Ch(f, "ch_dni_" & t).Checked), [Is].EqualTo({False, True, True, False, False}))
        Assert.That(typy.Select(Function(t) Num(f, "num_dni_" & t).Value), [Is].EqualTo({0D, 0D, 999D, 0D, 0D}))
    End Sub

    ''' <summary>
    ''' Closes the form before writing kf_VInt10 directly, and clears Widziane so that the next
    ''' start's messages are judged on their own.
    ''' </summary>
    Private Sub ZmienKonfiguracje(ByVal VInt10 As Integer)
        Zamknij(f)
        Sql("UPDATE dbo.ralsaza_Konfiguracja SET kf_VInt10 = " & VInt10)
        Widziane.Clear()
    End Sub

    <Test>
    Public Sub Start_GalezieKtoreIdaDalej()
        f = Uruchom()
        ' The trial start is moved three days back. The expected end date is today plus 6, so the
        ' trial runs 9 days from dc_Start.
        Sql("UPDATE dbo.ralsaza_DemoCzasowa SET dc_Start = '" & Date.Today.AddDays(-3).ToString("yyyy-MM-dd") & "'")
        ZmienKonfiguracje(240101)
        f = Uruchom(Tak, OK)
        Assert.That(Pokazano("Uruchomiono nowszą wersję") AndAlso Pokazano("Uruchomiono wersję testową programu"), String.Join(" / ", Widziane))
        Assert.That(Form1.demodata, [Is].EqualTo(Date.Today.AddDays(6)))
        ' A stored version older than the program (240101) is replaced by Reg_Proj_Wersja_Int.
        Assert.That(Wartosc("SELECT kf_VInt10 FROM dbo.ralsaza_Konfiguracja"), [Is].EqualTo(Form1.Reg_Proj_Wersja_Int))

        ' A stored version newer than the program (260101) gives its own message and is left
        ' unchanged in the table.
        ZmienKonfiguracje(260101)
        f = Uruchom(Tak, OK)
        Assert.That(Pokazano("Uruchomiono starszą wersję programu"))
        Assert.That(Wartosc("SELECT kf_VInt10 FROM dbo.ralsaza_Konfiguracja"), [Is].EqualTo(260101))

        ' From an old version with kf_VBool7 set, the start must strip the ralsaza code from
        ' spDok_ListaZamowien and leave VBool2 off, VBool5 on, VBool7 off and one row in
        ' pd_RozszerzeniaUzytkownika.
        ZmienKonfiguracje(210101)
        Sql("UPDATE dbo.ralsaza_Konfiguracja SET kf_VBool7 = 1")
        f = Uruchom(Tak, OK)
        Assert.That(Definicja("spDok_ListaZamowien"), Does.Not.Contain("ralsaza"))
        Assert.That(Sql("SELECT kf_VBool2, kf_VBool5, kf_VBool7 FROM dbo.ralsaza_Konfiguracja").Rows(0).ItemArray, [Is].EqualTo({False, True, False}))
        Assert.That(Wartosc("SELECT COUNT(*) FROM dbo.pd_RozszerzeniaUzytkownika"), [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub Start_BladSkryptuProcedur_WycofujeTworzenieWidoku()
        f = Uruchom()
        ' With both the view and a procedure gone, sprawdz_tbl must return False after the error
        ' message. The view it recreated must not survive, because object_id gives NULL, so its
        ' creation is rolled back with the failed procedure script.
        Sql("DROP VIEW dbo.ralsaza_vwp_OpiekunProfil")
        Sql("DROP PROCEDURE dbo.spTw_Instynkt")
        Odpowiedz(OK)
        Assert.That(Wywolaj(f, "sprawdz_tbl"), [Is].False)
        Assert.That(Wartosc("SELECT object_id('dbo.ralsaza_vwp_OpiekunProfil')"), [Is].EqualTo(DBNull.Value))
    End Sub

    ''' <summary>
    ''' Run only as a child process by the test below, since the program ends its process: the
    ''' SQL in PROFIL_SQL, the start, and what it showed written to the file in PROFIL_WIDZIANE
    ''' when the start ends, the main window loaded or the process ended.
    ''' </summary>
    <Test, Explicit>
    Public Sub StartWKopii()
        ' Writing on ProcessExit keeps the seen messages even when the program ends the process.
        ' The direct call at the end covers the case where the start returns normally.
        Dim zapisz As EventHandler = Sub() File.WriteAllLines(Environment.GetEnvironmentVariable("PROFIL_WIDZIANE"), Widziane)
        AddHandler AppDomain.CurrentDomain.ProcessExit, zapisz
        ' An empty or missing PROFIL_SQL skips the setup statement.
        If Environment.GetEnvironmentVariable("PROFIL_SQL") <> "" Then Sql(Environment.GetEnvironmentVariable("PROFIL_SQL"))
        f = Uruchom(OK, OK)
        zapisz(Nothing, Nothing)
    End Sub

    <Test>
    Public Sub Start_ZKataloguZKropka_CzytaSkrypty_AKonczyGdyBrakLubBladSkryptowWersji()
        ' The test binaries are copied to a temp directory whose name contains a dot, so deleting
        ' or emptying scripts there leaves the main run untouched.
        Dim kopia As String = Path.Combine(Path.GetTempPath(), "Profilowanie.Grid"), plik As String = Path.GetTempFileName()
        If Directory.Exists(kopia) Then Directory.Delete(kopia, True)
        FileIO.FileSystem.CopyDirectory(Environment.CurrentDirectory, kopia)
        Dim poZalogowaniu As Func(Of String, String()) =
            Function(przed)
                ' Runs only StartWKopii under mono in a child NUnit console, inside the copy, and
                ' waits at most 150 seconds for it.
                Dim p As New ProcessStartInfo("mono", "nunit3-console.exe ProfilowanieGrid.Testy.dll --inprocess --workers=0 --noresult --where ""test == ProfilowanieGrid.Testy.TestyZasad.StartWKopii""") With {.UseShellExecute = False, .WorkingDirectory = kopia, .RedirectStandardOutput = True}
                p.EnvironmentVariables("PROFIL_WIDZIANE") = plik
                p.EnvironmentVariables("PROFIL_SQL") = przed
                Using pr As Process = Process.Start(p)
                    pr.BeginOutputReadLine()
                    pr.WaitForExit(150000)
                End Using
                Return File.ReadAllLines(plik).Skip(2).ToArray
            End Function
        ' With this NIP set, a full start must report "Zainicjowano..." and show no line starting
        ' with "Błąd|".
        Dim widziane As String() = poZalogowaniu("UPDATE dbo.pd_Firma SET pd_NIP = '9999999999'")
        Assert.That(widziane, Has.Some.Contains("Zainicjowano...").And.None.StartsWith("Błąd|"), String.Join(" / ", widziane))
        Dim wersje As String = Path.Combine(kopia, "Skrypty", "profil_grid_122_183.sql.trc")
        ' Each case lists its name, the expected error text and the expected end of that message.
        ' A deleted version file is named by its full path, and an empty file ends its message
        ' with "GT".
        For Each przypadek As String() In {New String() {"brak", "Brak pliku ze skryptami SQL dla tej wersji Insert GT", wersje}, New String() {"pusty", "Błąd ładowania skryptów SQL dla tej wersji Insert GT", "GT"}}
            If przypadek(0) = "brak" Then File.Delete(wersje) Else File.WriteAllText(wersje, "")
            widziane = poZalogowaniu("")
            ' Exactly one message is seen, so the start stops right after the script error.
            Assert.That(widziane.Length, [Is].EqualTo(1), przypadek(0) & ": " & String.Join(" / ", widziane))
            Assert.That(widziane(0), Does.StartWith("Błąd|" & przypadek(1)).And.EndsWith(przypadek(2)), przypadek(0))
        Next
        Directory.Delete(kopia, True)
        File.Delete(plik)
    End Sub

    <Test>
    Public Sub Start_PodmiotDemo_BezWersjiProbnej()
        ' With this NIP, the start shows no trial message and shows lb_demo. It sets 255 seats and
        ' permission version 9999, and creates no ralsaza_democzasowa table.
        Sql("UPDATE dbo.pd_Firma SET pd_NIP = '123-456-78-90'")
        f = Uruchom(OK)
        Assert.That(Pokazano("wersję próbną"), [Is].False)
        Assert.That(Pole(Of Label)(f, "lb_demo").Visible, [Is].True)
        Assert.That({Form1.Liczba_Stanowisk, Form1.WersjaUprawenien}, [Is].EqualTo({255, 9999}))
        Assert.That(Wartosc("SELECT COUNT(*) FROM sysobjects WHERE name = 'ralsaza_democzasowa'"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub ZapiszProfil_WycofujeGdyWstawienieZawodzi()
        f = Uruchom()
        ' User 2 already has object 3. Saving a row with uz_id 5 must fail, show its message, and
        ' leave exactly that one row, so the save's earlier changes are rolled back.
        Sql("INSERT INTO dbo.ralsaza_OpiekunProfil VALUES (2, 3)")
        Dim gora As New DataTable, dol As New DataTable
        gora.Columns.Add("uz_id", GetType(Integer)) : dol.Columns.Add("uz_id", GetType(Integer))
        gora.Rows.Add(5) : dol.Rows.Add(5)
        Odpowiedz(OK)
        Assert.That(Wywolaj(f, "zapisz_profil", 2, "dbo.ralsaza_OpiekunProfil", gora, dol), [Is].False)
        Assert.That(Pokazano("Błąd zapisu danych profilu."))
        Assert.That(Sql("SELECT pf_IdObiektu FROM dbo.ralsaza_OpiekunProfil WHERE pf_IdUzytkownika = 2").Rows.Cast(Of DataRow).Select(Function(r) r(0)), [Is].EqualTo({3}))
    End Sub

    <Test>
    Public Sub KopiujPozycjeGrid_BezZaznaczenia_NicNiePrzenosi()
        f = Uruchom()
        WybierzPracownika(f, 2)
        Dim w As DataGridView = Siatka(f, "DaneOpW"), ile As Integer = w.Rows.Count
        ' With no row selected, the move button transfers nothing. Both grids keep their counts
        ' and the form still counts as saved.
        w.ClearSelection()
        Kliknij(f, "bt_KhOpUsun")
        Assert.That({w.Rows.Count, Siatka(f, "DaneOpN").Rows.Count}, [Is].EqualTo({ile, 0}))
        Assert.That(f.zapisane, [Is].True)
    End Sub

    <Test>
    Public Sub NipGwiazdki_UkrywaNazwyITransformuje()
        ' With this NIP, both procedures get the masked name column and keep no unexpanded
        ' markers. The definition and transformation tables then hold the bytes of the ".new"
        ' files.
        Sql("UPDATE dbo.pd_Firma SET pd_NIP = '9999999999'")
        f = Uruchom()
        Dim katalog As String = Path.Combine(Environment.CurrentDirectory, "Skrypty")
        For Each procedura As String In {"spSub_InfTwRuch", "spSub_InfTwRuchOkres"}
            Assert.That(Definicja(procedura), Does.Contain("ELSE CAST ('***********' as varchar) END AS adrh_nazwa").And.Not.Contains("{{"), procedura)
        Next
        Assert.That(Wartosc("SELECT gtd_Definicja FROM dbo.gt_Definicja"), [Is].EqualTo(File.ReadAllBytes(Path.Combine(katalog, "gtdef.new.trc"))))
        Assert.That(Wartosc("SELECT gtt_Transformacja FROM dbo.gt_Transformacja"), [Is].EqualTo(File.ReadAllBytes(Path.Combine(katalog, "gttrans.new.trc"))))
        ' Two answers are queued for the uninstall dialogs. Afterwards the mask is gone and
        ' gt_Definicja matches gtdef.org.trc again.
        Odpowiedz(Tak, OK)
        Menu(f, "OdinstalujProceduryProfilowaniaToolStripMenuItem")
        Assert.That(Definicja("spSub_InfTwRuch"), Does.Not.Contain("***"))
        Assert.That(Wartosc("SELECT gtd_Definicja FROM dbo.gt_Definicja"), [Is].EqualTo(File.ReadAllBytes(Path.Combine(katalog, "gtdef.org.trc"))))
    End Sub
End Class
