Imports Profilowanie_Grid

''' <summary>One test for each job of the program, through Form1 as the program joins it.</summary>
<TestFixture>
Public Class TestyZadan
    Private f As Form1

    <SetUp>
    Public Sub Przygotuj()
        NowaBaza()
    End Sub

    <TearDown>
    Public Sub Sprzatnij()
        Zamknij(f)
        f = Nothing
    End Sub

    <Test>
    Public Sub Start_TworzyTabeleWidokProcedury_IPokazujePracownikow()
        f = Uruchom()
        Assert.That(Widziane, Has.Exactly(1).Contains("Aktywowano czasową wersję próbną"))
        Assert.That(Widziane, Has.Exactly(1).Contains("Zainicjowano..."))
        Assert.That(Widziane, Has.None.EqualTo("NIEOCZEKIWANE"))
        For Each obiekt As String In {"ralsaza_OpiekunProfil", "ralsaza_OpiekunDni", "ralsaza_DokWystawilProfil", "ralsaza_TowaryProfil", "ralsaza_vwp_OpiekunProfil"}
            Assert.That(Wartosc("SELECT object_id('dbo." & obiekt & "')"), [Is].Not.Null, obiekt)
        Next
        Assert.That(CStr(Wartosc("SELECT OBJECT_DEFINITION(OBJECT_ID('dbo.spDok_ListaZamowien'))")), Does.Contain("ralsaza_vwp_OpiekunProfil").And.Contains("WITH ENCRYPTION"))
        Assert.That(Wartosc("SELECT COUNT(*) FROM dbo.pd_RozszerzeniaUzytkownika WHERE ru_Id = '{1F3FE7F9-689F-4D36-87D1-A7631DB783E6}'"), [Is].EqualTo(1))
        Assert.That(Pole(Of ComboBox)(f, "mgx_combo").Items.Count, [Is].EqualTo(5))
        Assert.That(Form1.konf.VBool2, [Is].True)
    End Sub
End Class
