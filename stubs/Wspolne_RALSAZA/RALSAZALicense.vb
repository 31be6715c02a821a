' Stand-in for the maker's licence class (library Wspolne_RALSAZA). It can verify no licence: it
' reads the program's stored licence from the database but grants nothing, so the program's demo
' values stay; the licence server always refuses.

Public Class RALSAZALicense
    Private ReadOnly programNumer As Integer
    Private polaczenie As SqlConnection

    Public Sub New(ByVal numerProgramu As Integer, ByVal minWersjaUprawnien As Integer, ByVal a As Object, ByVal b As Object, ByVal c As Integer)
        programNumer = numerProgramu
    End Sub

    Public ReadOnly Property LicencjaZaktualizowanaWymaganyRestart As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>Reads the stored licence; False only when the read fails.</summary>
    Public Function ReadLicenseDB(ByVal sqlConn As SqlConnection, ByVal Cicho As Boolean, ByVal plik As String, ByVal Wymus As Boolean) As Boolean
        polaczenie = sqlConn
        Dim tabela As DataTable = Nothing
        Return sql_Select(sqlConn, True, tabela, "IF EXISTS (SELECT * FROM sysobjects WHERE id = object_id('dbo.ralsaza_Licencja') AND xtype = 'U') " &
                          "SELECT li_Dane FROM dbo.ralsaza_Licencja WHERE li_Program = @program", "Błąd odczytu licencji", Nothing, 1500,
                          {New SqlParameter("@program", SqlDbType.Int) With {.Value = programNumer}})
    End Function

    ''' <summary>The licence server: it always refuses.</summary>
    Public Function WczytajInternetLicenseDB(ByVal sqlConn As SqlConnection, ByVal Komunikat As Boolean) As Boolean
        If Komunikat Then blad("Serwer licencji odmówił wydania licencji dla tego podmiotu.")
        Return False
    End Function

    ''' <summary>Puts the licence items into the Help menu.</summary>
    Public Sub SetUpMenu(ByVal menu As ToolStripMenuItem)
        menu.DropDownItems.Add(New ToolStripSeparator)
        menu.DropDownItems.Add("Informacje o licencji", Nothing, Sub() info("Brak wczytanej licencji programu." & NewLine(1) & "Program działa w wersji DEMO."))
        menu.DropDownItems.Add("Pobierz licencję z Internetu", Nothing, Sub() WczytajInternetLicenseDB(polaczenie, True))
    End Sub
End Class
