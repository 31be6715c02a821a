Imports System.IO
Imports Profilowanie_Grid

''' <summary>One test for each job of the program, through Form1 as the program joins it.</summary>
<TestFixture>
Public Class TestyZadan
    Inherits TestFormy

    <Test>
    Public Sub Start_TworzyTabeleWidokProcedury_IPokazujePracownikow()
        ' With no answers given, the two default OKs answer the trial message and the
        ' Zainicjowano... message, and the first assertion checks that both were shown.
        f = Uruchom()
        Assert.That(Pokazano("Aktywowano czasową wersję próbną") AndAlso Pokazano("Zainicjowano..."), String.Join(" / ", Widziane))
        For Each obiekt As String In {"ralsaza_OpiekunProfil", "ralsaza_OpiekunDni", "ralsaza_DokWystawilProfil", "ralsaza_TowaryProfil", "ralsaza_vwp_OpiekunProfil"}
            ' object_id gives NULL for a missing object, which Wartosc returns as DBNull.Value
            ' because the query still yields one row.
            Assert.That(Wartosc("SELECT object_id('dbo." & obiekt & "')"), [Is].Not.EqualTo(DBNull.Value), obiekt)
        Next
        Assert.That(Definicja("spDok_ListaZamowien"), Does.Contain("ralsaza_vwp_OpiekunProfil").And.Contains("WITH ENCRYPTION"))
        Assert.That(Definicja("spSub_InfTwRuch"), Does.Not.Contain("***"))
        Assert.That(Wartosc("SELECT COUNT(*) FROM dbo.pd_RozszerzeniaUzytkownika WHERE ru_Id = '{1F3FE7F9-689F-4D36-87D1-A7631DB783E6}'"), [Is].EqualTo(1))
        Assert.That(Pole(Of ComboBox)(f, "mgx_combo").Items.Count, [Is].EqualTo(5))
        Assert.That(Pole(Of PictureBox)(f, "pic_NowaWersja").Visible, [Is].True)
        Assert.That(Form1.konf.VBool2, [Is].True)
    End Sub

    <Test>
    Public Sub WyborPracownika_WypelniaCzteryZakladki()
        f = Uruchom()
        ' One profile table feeds two pairs of grids, split by the sign of the object id. Here 3
        ' lands in the Op grids and -102 in the Ch grids; in TowaryProfil, 1 goes to TwGr and -101
        ' to TwCh.
        Sql("INSERT INTO dbo.ralsaza_OpiekunProfil (pf_IdUzytkownika, pf_IdObiektu) VALUES (2, 3), (2, -102);" &
            "INSERT INTO dbo.ralsaza_OpiekunDni VALUES (2, 30, -1, 7, NULL, 0);" &
            "INSERT INTO dbo.ralsaza_DokWystawilProfil VALUES (2, 1, 0, 1, 0, 0);" &
            "INSERT INTO dbo.ralsaza_TowaryProfil VALUES (2, 1), (2, -101)")
        WybierzPracownika(f, 2)
        ' Op and TwGr show the stored profile in their N grid, while Ch and TwCh show it in their
        ' W grid. The other grid of each pair holds the ids the first one lacks.
        Assert.That(Id(Siatka(f, "DaneOpN")), [Is].EqualTo({3}))
        Assert.That(Id(Siatka(f, "DaneOpW")), Has.Member(2).And.Not.Member(3))
        Assert.That(Id(Siatka(f, "DaneChW")), [Is].EqualTo({-102}))
        Assert.That(Id(Siatka(f, "DaneChN")), Has.Member(-101).And.Not.Member(-102))
        Assert.That(Id(Siatka(f, "DaneTwGrN")), [Is].EqualTo({1}))
        Assert.That(Id(Siatka(f, "DaneTwChW")), [Is].EqualTo({-101}))
        ' After the user id, the OpiekunDni values map in order to FSFZ, ZKZD, MAG, ROZ and ZST.
        ' 30, 7 and 0 check their boxes, while -1 and NULL leave them clear, which gives True,
        ' False, True, False, True.
        Assert.That({Ch(f, "ch_dni_FSFZ").Checked, Ch(f, "ch_dni_ZKZD").Checked, Ch(f, "ch_dni_MAG").Checked, Ch(f, "ch_dni_ROZ").Checked, Ch(f, "ch_dni_ZST").Checked}, [Is].EqualTo({True, False, True, False, True}))
        Assert.That({Num(f, "num_dni_FSFZ").Value, Num(f, "num_dni_MAG").Value}, [Is].EqualTo({30D, 7D}))
        ' The DokWystawilProfil flags 1, 0, 1, 0, 0 map to the same five types in the same order.
        Assert.That({Ch(f, "ch_wyst_FSFZ").Checked, Ch(f, "ch_wyst_ZKZD").Checked, Ch(f, "ch_wyst_MAG").Checked, Ch(f, "ch_wyst_ROZ").Checked, Ch(f, "ch_wyst_ZST").Checked}, [Is].EqualTo({True, False, True, False, False}))
    End Sub

    <Test>
    Public Sub Przenoszenie_PrzyciskamiIDwuklikiem_WCzterechParach()
        f = Uruchom()
        WlaczWszystko(f)
        WybierzPracownika(f, 2)
        ' OnCellDoubleClick is protected, so it is reached through reflection; it raises
        ' CellDoubleClick as a real double click would.
        Dim dwuklik = GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Each entry lists a tab, the N and W grids, then the add, remove, add-all and remove-all
        ' buttons.
        For Each para As String() In {New String() {"tb_kh", "DaneOpN", "DaneOpW", "bt_KhOpDodaj", "bt_KhOpUsun", "bt_KhOpA_Dodaj", "bt_KhOpA_Usun"},
                                     New String() {"tb_kh", "DaneChN", "DaneChW", "bt_KhChDodaj", "bt_KhChUsun", "bt_KhChA_Dodaj", "bt_KhChA_Usun"},
                                     New String() {"tb_tw", "DaneTwGrN", "DaneTwGrW", "bt_TwGr_Dodaj", "bt_TwGr_Usun", "bt_TwGrA_Dodaj", "bt_TwGrA_Usun"},
                                     New String() {"tb_tw", "DaneTwChN", "DaneTwChW", "bt_TwChDodaj", "bt_TwChUsun", "bt_TwChA_Dodaj", "bt_TwChA_Usun"}}
            Pole(Of TabControl)(f, "tbc").SelectedTab = Pole(Of TabPage)(f, para(0))
            Dim n As DataGridView = Siatka(f, para(1)), w As DataGridView = Siatka(f, para(2))
            Dim wszystkie As Integer = n.Rows.Count + w.Rows.Count
            ' With t as the row total, the steps go: remove-all leaves t and 0; adding the first N
            ' row gives 1 in W; a double click in W brings W back to 0; a double click on the
            ' second N row gives 1; remove gives 0; add-all leaves 0 and t. N therefore needs at
            ' least two rows.
            Kliknij(f, para(6))
            Assert.That({n.Rows.Count, w.Rows.Count}, [Is].EqualTo({wszystkie, 0}), para(6))
            Zaznacz(n, Id(n)(0)) : Kliknij(f, para(3))
            Assert.That(w.Rows.Count, [Is].EqualTo(1), para(3))
            ' The event carries column 2 and the row index of the row just selected.
            Zaznacz(w, Id(w)(0)) : dwuklik.Invoke(w, {New DataGridViewCellEventArgs(2, 0)})
            Assert.That(w.Rows.Count, [Is].EqualTo(0), para(2) & " dwuklik")
            Zaznacz(n, Id(n)(1)) : dwuklik.Invoke(n, {New DataGridViewCellEventArgs(2, 1)})
            Assert.That(w.Rows.Count, [Is].EqualTo(1), para(1) & " dwuklik")
            Zaznacz(w, Id(w)(0)) : Kliknij(f, para(4))
            Assert.That(w.Rows.Count, [Is].EqualTo(0), para(4))
            Kliknij(f, para(5))
            Assert.That({n.Rows.Count, w.Rows.Count}, [Is].EqualTo({0, wszystkie}), para(5))
        Next
        ' Moving rows alone does not mark the profile as saved.
        Assert.That(f.zapisane, [Is].False)
    End Sub

    <Test>
    Public Sub ZaznaczenieLimituDni_WlaczaLiczbeDni()
        f = Uruchom()
        WlaczWszystko(f)
        For Each typ As String In {"FSFZ", "ZKZD", "MAG", "ROZ", "ZST"}
            Dim ch As CheckBox = Pole(Of CheckBox)(f, "ch_dni_" & typ), num As NumericUpDown = Pole(Of NumericUpDown)(f, "num_dni_" & typ)
            ch.Checked = True
            Assert.That(num.Enabled, [Is].True, typ)
            ch.Checked = False
            Assert.That(num.Enabled, [Is].False, typ)
        Next
    End Sub

    <Test>
    Public Sub ZapiszUstawienia_ZapisujeCzteryTabeleProfilu()
        f = Uruchom()
        WlaczWszystko(f)
        WybierzPracownika(f, 2)
        ' In a fresh copy, user 2 starts with 3 in DaneOpW. Removing it moves it to DaneOpN, which
        ' is saved as the profile. -101, added to DaneChW, is saved because Ch keeps the profile
        ' on its W side.
        Zaznacz(Siatka(f, "DaneOpW"), 3) : Kliknij(f, "bt_KhOpUsun")
        Zaznacz(Siatka(f, "DaneChN"), -101) : Kliknij(f, "bt_KhChDodaj")
        Pole(Of TabControl)(f, "tbc").SelectedTab = Pole(Of TabPage)(f, "tb_tw")
        Zaznacz(Siatka(f, "DaneTwGrW"), 2) : Kliknij(f, "bt_TwGr_Usun")
        Zaznacz(Siatka(f, "DaneTwChN"), -102) : Kliknij(f, "bt_TwChDodaj")
        ' Only the FSFZ limit and the MAG issuer flag are set. Every unchecked day limit is saved
        ' as -1, which gives 2, 30, -1, -1, -1, -1 below.
        Ch(f, "ch_dni_FSFZ").Checked = True : Num(f, "num_dni_FSFZ").Value = 30
        Ch(f, "ch_wyst_MAG").Checked = True
        Kliknij(f, "bt_ZapiszUstawienia")
        ' ORDER BY 1 sorts by the id, so -101 comes before 3.
        Assert.That(Sql("SELECT pf_IdObiektu FROM dbo.ralsaza_OpiekunProfil WHERE pf_IdUzytkownika = 2 ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))), [Is].EqualTo({-101, 3}))
        Assert.That(Sql("SELECT pf_IdObiektu FROM dbo.ralsaza_TowaryProfil WHERE pf_IdUzytkownika = 2 ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))), [Is].EqualTo({-102, 2}))
        Assert.That(Sql("SELECT * FROM dbo.ralsaza_OpiekunDni WHERE pd_IdUzytkownika = 2").Rows(0).ItemArray, [Is].EqualTo({2, 30, -1, -1, -1, -1}))
        ' Bit columns come back as Boolean, so the row is compared with False and True rather than
        ' 0 and 1.
        Assert.That(Sql("SELECT * FROM dbo.ralsaza_DokWystawilProfil WHERE pw_IdUzytkownika = 2").Rows(0).ItemArray, [Is].EqualTo({2, False, False, True, False, False}))
        Assert.That(f.zapisane, [Is].True)
    End Sub

    <Test>
    Public Sub KopiujUprawnienia_DoWybranychPracownikow_ANicPoAnulowaniu()
        f = Uruchom()
        WlaczWszystko(f)
        WybierzPracownika(f, 2)
        Zaznacz(Siatka(f, "DaneOpW"), 3) : Kliknij(f, "bt_KhOpUsun")
        Pole(Of TabControl)(f, "tbc").SelectedTab = Pole(Of TabPage)(f, "tb_tw")
        Zaznacz(Siatka(f, "DaneTwGrW"), 2) : Kliknij(f, "bt_TwGr_Usun")
        Ch(f, "ch_dni_FSFZ").Checked = True : Num(f, "num_dni_FSFZ").Value = 14
        Ch(f, "ch_wyst_ROZ").Checked = True
        ' Four pickers open in button order: the first three tick user 3 and confirm, and the last
        ' ticks user 4 and cancels.
        Odpowiedz(WybierzWPickerze(True, 3), WybierzWPickerze(True, 3), WybierzWPickerze(True, 3), WybierzWPickerze(False, 4))
        For Each przycisk As String In {"bt_KhKopiuj", "bt_TwKopiuj", "bt_dni_kopiujPRC", "bt_wyst_kopiujPRC"}
            Kliknij(f, przycisk)
        Next
        ' User 3 receives what user 2's edited screens held: object 3, goods group 2 and a 14-day
        ' limit.
        Assert.That(Wartosc("SELECT COUNT(*) FROM dbo.ralsaza_OpiekunProfil WHERE pf_IdUzytkownika = 3 AND pf_IdObiektu = 3"), [Is].EqualTo(1))
        Assert.That(Wartosc("SELECT COUNT(*) FROM dbo.ralsaza_TowaryProfil WHERE pf_IdUzytkownika = 3 AND pf_IdObiektu = 2"), [Is].EqualTo(1))
        Assert.That(Wartosc("SELECT pd_DniSprzedZakup FROM dbo.ralsaza_OpiekunDni WHERE pd_IdUzytkownika = 3"), [Is].EqualTo(14))
        ' Copying does not save user 2's own edits, the cancelled picker copies nothing to user 4,
        ' and DokWystawilProfil stays empty for every user.
        For Each tabela As String In {"ralsaza_OpiekunProfil WHERE pf_IdUzytkownika IN (2, 4, 5)", "ralsaza_TowaryProfil WHERE pf_IdUzytkownika <> 3", "ralsaza_OpiekunDni WHERE pd_IdUzytkownika <> 3", "ralsaza_DokWystawilProfil"}
            Assert.That(Wartosc("SELECT COUNT(*) FROM dbo." & tabela), [Is].EqualTo(0), tabela)
        Next
    End Sub

    <Test>
    Public Sub OdinstalujIZainstaluj_ZamieniajaTekstyProcedur()
        f = Uruchom()
        ' Yes answers the confirmation question, and OK answers the message that follows it.
        Odpowiedz(Tak, OK)
        Menu(f, "OdinstalujProceduryProfilowaniaToolStripMenuItem")
        Assert.That(Pokazano("Odinstalowano procedury..."))
        Assert.That(Definicja("spDok_ListaFaktur"), Does.Not.Contain("ralsaza"))
        Assert.That(Definicja("spTw_Instynkt"), Does.Not.Contain("1 = 1"))
        ' Uninstalling clears kf_VBool2 in the database and removes the pd_RozszerzeniaUzytkownika
        ' row that the start had added.
        Assert.That(Wartosc("SELECT kf_VBool2 FROM dbo.ralsaza_Konfiguracja"), [Is].False)
        Assert.That(Wartosc("SELECT COUNT(*) FROM dbo.pd_RozszerzeniaUzytkownika"), [Is].EqualTo(0))
        ' Installing asks one question and shows no message after it.
        Odpowiedz(Tak)
        Menu(f, "ZainstalujProceduryProgramuToolStripMenuItem")
        Assert.That(Definicja("spDok_ListaFaktur"), Does.Contain("ralsaza_vwp_OpiekunProfil"))
        Assert.That(Wartosc("SELECT kf_VBool2 FROM dbo.ralsaza_Konfiguracja"), [Is].True)
        Assert.That(Wartosc("SELECT COUNT(*) FROM dbo.pd_RozszerzeniaUzytkownika"), [Is].EqualTo(1))
        ' The shared in-memory flag follows the database value.
        Assert.That(Form1.konf.VBool2, [Is].True)
    End Sub

    <Test>
    Public Sub KonfiguracjaProgramu_ZapisujeFlagi_IPrzebudowujeTylkoPoZmianie()
        f = Uruchom()
        Odpowiedz(Sub(k)
                      Kontrolka(Of CheckBox)(k, "ch_OgraniczTw").Checked = True
                      Kontrolka(Of CheckBox)(k, "ch_OgraniczKh").Checked = True
                      Kontrolka(Of Button)(k, "bt_ok").PerformClick()
                  End Sub)
        Menu(f, "KonfiguracjaPrgToolStripMenuItem")
        ' The two ticks end up as three saved flags, and the goods list procedure is rebuilt with
        ' the exclusion.
        Assert.That(Sql("SELECT kf_VBool1, kf_VBool4, kf_VBool5 FROM dbo.ralsaza_Konfiguracja").Rows(0).ItemArray, [Is].EqualTo({True, True, True}))
        Assert.That(Definicja("spTw_ListaTowarow"), Does.Contain("tw_IdGrupa, -1) NOT IN"))
        Assert.That(Wartosc("SELECT COUNT(*) FROM dbo.gt_FiltrListy"), [Is].EqualTo(5))
        ' The procedure is overwritten directly. Confirming the dialog with nothing changed must
        ' leave this text in place, which shows no rebuild took place.
        Sql("ALTER PROCEDURE dbo.spTw_Instynkt" & vbCrLf & "AS" & vbCrLf & "SELECT 1")
        Odpowiedz(Sub(k) Kontrolka(Of Button)(k, "bt_ok").PerformClick())
        Menu(f, "KonfiguracjaPrgToolStripMenuItem")
        Assert.That(Definicja("spTw_Instynkt"), Does.EndWith("SELECT 1"))
    End Sub

    <Test>
    Public Sub KonfiguracjaPolaczenia_PokazujeSerwer_IZapamietujeWybor()
        f = Uruchom()
        ' The start's connection dialog already wrote this file. Deleting it means the server
        ' shown next must come from what the program passes to Init, not from the file.
        Dim plik As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "RALSAZA", "Profilowanie Grid.polaczenie")
        File.Delete(plik)
        Dim serwer As String = Nothing
        Odpowiedz(Sub(k)
                      serwer = Kontrolka(Of TextBox)(k, "tb_Serwer").Text
                      Kontrolka(Of Button)(k, "bt_Bazy").PerformClick()
                      Kontrolka(Of ComboBox)(k, "cb_Baza").SelectedItem = "gtfirma"
                      Kontrolka(Of Button)(k, "bt_OK").PerformClick()
                  End Sub)
        Menu(f, "KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem")
        Assert.That(serwer, [Is].EqualTo("127.0.0.1"))
        ' The file holds three lines: server, login, and 0 because Windows authentication stayed
        ' off.
        Assert.That(File.ReadAllLines(plik), [Is].EqualTo({"127.0.0.1", "gtadmin", "0"}))
    End Sub

    <Test>
    Public Sub SprawdzNowaWersje_CzytaOpisZSerweraAktualizacji()
        f = Uruchom()
        ' No declines the update, and the program must stay open afterwards.
        Odpowiedz(Nie)
        Menu(f, "SprawdzCzyNowaWersjaToolStripMenuItem")
        Assert.That(Pokazano("Czy zaktualizować program") AndAlso Pokazano("Profilowanie Grid 2.503"), String.Join(" / ", Widziane))
        Assert.That(f.NowaWersja.NewProgramVersion, [Is].EqualTo(250315))
        Assert.That(f.IsDisposed, [Is].False)
    End Sub

    <Test>
    Public Sub InstrukcjaObslugi_PlikObokProgramu()
        f = Uruchom()
        ' Any dialog here would add an entry, and it would be logged as unexpected because nothing
        ' is queued.
        Dim przed As Integer = Widziane.Count
        Menu(f, "InstrukcjaObsługiToolStripMenuItem")
        Assert.That(Widziane.Skip(przed), [Is].Empty)
    End Sub

    <Test>
    Public Sub OProgramie_PokazujeWersjeILicencje()
        f = Uruchom()
        Odpowiedz(OK)
        Menu(f, "OProgramieToolStripMenuItem")
        ' The last entry is the About dialog: its caption, a bar, then its text with the version
        ' and the demo notice.
        Assert.That(Widziane.Last, Does.StartWith("O programie|").And.Contains(Form1.Reg_Proj_Wersja).And.Contains("Wersja DEMO"))
    End Sub

    <Test>
    Public Sub PozycjeLicencji_WMenuPomoc()
        f = Uruchom()
        Dim pomoc As ToolStripMenuItem = Pole(Of ToolStripMenuItem)(f, "PomocToolStripMenuItem")
        ' One OK for each of the two licence items.
        Odpowiedz(OK, OK)
        For Each tekst As String In {"Informacje o licencji", "Pobierz licencję z Internetu"}
            ' Single throws if the text is missing from the menu or appears twice.
            pomoc.DropDownItems.Cast(Of ToolStripItem).Single(Function(p) p.Text = tekst).PerformClick()
            Application.DoEvents()
        Next
        Assert.That(Pokazano("Program działa w wersji DEMO") AndAlso Pokazano("Serwer licencji odmówił"), String.Join(" / ", Widziane))
    End Sub

    <Test>
    Public Sub Wyjscie_PytaONiezapisane_IZostajePoNie()
        f = Uruchom()
        WybierzPracownika(f, 2)
        ' One unsaved change is enough for the exit button to ask.
        Zaznacz(Siatka(f, "DaneOpW"), 3) : Kliknij(f, "bt_KhOpUsun")
        Odpowiedz(Nie)
        Kliknij(f, "bt_end")
        ' Answering No keeps the program running, so the form must not be disposed.
        Assert.That(Widziane.Last, Does.StartWith("Profile GT|Nie zapisane"))
        Assert.That(f.IsDisposed, [Is].False)
    End Sub
End Class
