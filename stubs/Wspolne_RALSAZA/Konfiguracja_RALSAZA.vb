' Stand-in for the maker's settings class (library Wspolne_RALSAZA): the program's settings row in
' its own table in the GT database, and the 10-day trial whose start is kept there too.

Public Class Konfiguracja_RALSAZA
    Public VBool1, VBool2, VBool3, VBool4, VBool5, VBool6, VBool7 As Boolean
    Public VInt10 As Integer = -1
    Private ReadOnly polaczenie As SqlConnection
    Private ReadOnly id As Integer
    Private ReadOnly programNumer As Integer

    Private Const TworzenieTabeli As String = "IF NOT EXISTS (SELECT * FROM sysobjects WHERE id = object_id('dbo.ralsaza_Konfiguracja') AND xtype = 'U') " &
        "CREATE TABLE dbo.ralsaza_Konfiguracja (kf_Program int NOT NULL, kf_Id int NOT NULL, kf_VBool1 bit NOT NULL, kf_VBool2 bit NOT NULL, kf_VBool3 bit NOT NULL, " &
        "kf_VBool4 bit NOT NULL, kf_VBool5 bit NOT NULL, kf_VBool6 bit NOT NULL, kf_VBool7 bit NOT NULL, kf_VInt10 int NOT NULL, PRIMARY KEY (kf_Program, kf_Id))"

    Public Sub New(ByVal sqlConn As SqlConnection, ByVal idKonfiguracji As Integer, ByVal numerProgramu As Integer, ByVal trans As SqlTransaction)
        polaczenie = sqlConn
        id = idKonfiguracji
        programNumer = numerProgramu
        Dim tabela As DataTable = Nothing
        If sql_Exec(polaczenie, True, TworzenieTabeli, "Błąd tworzenia tabeli konfiguracji", trans) AndAlso Czytaj(tabela, trans) AndAlso tabela.Rows.Count > 0 Then
            Dim r As DataRow = tabela.Rows(0)
            VBool1 = CBool(r("kf_VBool1")) : VBool2 = CBool(r("kf_VBool2")) : VBool3 = CBool(r("kf_VBool3")) : VBool4 = CBool(r("kf_VBool4"))
            VBool5 = CBool(r("kf_VBool5")) : VBool6 = CBool(r("kf_VBool6")) : VBool7 = CBool(r("kf_VBool7"))
            VInt10 = CInt(r("kf_VInt10"))
        End If
    End Sub

    Private Function Klucz() As SqlParameter()
        Return {New SqlParameter("@program", SqlDbType.Int) With {.Value = programNumer}, New SqlParameter("@id", SqlDbType.Int) With {.Value = id}}
    End Function

    Private Function Czytaj(ByRef tabela As DataTable, ByVal trans As SqlTransaction) As Boolean
        Return sql_Select(polaczenie, True, tabela, "SELECT * FROM dbo.ralsaza_Konfiguracja WHERE kf_Program = @program AND kf_Id = @id", "Błąd odczytu konfiguracji", trans, 1500, Klucz())
    End Function

    Public Function ConfigurationExists(ByVal trans As SqlTransaction) As Boolean
        Dim tabela As DataTable = Nothing
        Return Czytaj(tabela, trans) AndAlso tabela.Rows.Count > 0
    End Function

    ''' <summary>Writes the settings row (updated, or inserted when missing).</summary>
    Public Function WriteConfig(ByVal sqlConn As SqlConnection, ByVal trans As SqlTransaction) As Boolean
        Dim conn As SqlConnection = If(sqlConn, polaczenie)
        Dim wartosci As New List(Of SqlParameter)(Klucz())
        Dim flagi As Boolean() = {VBool1, VBool2, VBool3, VBool4, VBool5, VBool6, VBool7}
        For i As Integer = 0 To flagi.Length - 1
            wartosci.Add(New SqlParameter("@b" & (i + 1), SqlDbType.Bit) With {.Value = flagi(i)})
        Next
        wartosci.Add(New SqlParameter("@int10", SqlDbType.Int) With {.Value = VInt10})
        Dim sql As String = If(ConfigurationExists(trans),
            "UPDATE dbo.ralsaza_Konfiguracja SET kf_VBool1 = @b1, kf_VBool2 = @b2, kf_VBool3 = @b3, kf_VBool4 = @b4, kf_VBool5 = @b5, kf_VBool6 = @b6, kf_VBool7 = @b7, kf_VInt10 = @int10 WHERE kf_Program = @program AND kf_Id = @id",
            "INSERT INTO dbo.ralsaza_Konfiguracja (kf_Program, kf_Id, kf_VBool1, kf_VBool2, kf_VBool3, kf_VBool4, kf_VBool5, kf_VBool6, kf_VBool7, kf_VInt10) VALUES (@program, @id, @b1, @b2, @b3, @b4, @b5, @b6, @b7, @int10)")
        Return sql_Exec(conn, True, sql, "Błąd zapisu konfiguracji", trans, wartosci.ToArray)
    End Function

    ''' <summary>
    ''' The 10-day trial. The first run starts it (first text), later runs inside it show the second
    ''' text; both clear Demo, set demodata to the trial's last day and return True. After it the
    ''' third text is shown, Demo stays True and False is returned.
    ''' </summary>
    Public Shared Function SprawdzWersjaDemoCzasowa(ByVal programNumer As Integer, ByRef Demo As Boolean, ByRef WersjaDoPisania As Boolean, ByRef WersjaUprawnien As Integer,
                                                    ByVal sqlConn As SqlConnection, ByVal RegProj As String, ByRef demodata As Date, ByRef Licencja_Numer As Integer,
                                                    ByVal lb_demo As Label, ByVal OkNip As String, ByVal Cicho As Boolean,
                                                    ByVal TekstStart As String, ByVal TekstTrwa As String, ByVal TekstKoniec As String) As Boolean
        Dim tabela As DataTable = Nothing
        Dim program As SqlParameter() = {New SqlParameter("@program", SqlDbType.Int) With {.Value = programNumer}}
        If Not sql_Exec(sqlConn, True, "IF NOT EXISTS (SELECT * FROM sysobjects WHERE id = object_id('dbo.ralsaza_DemoCzasowa') AND xtype = 'U') " &
                        "CREATE TABLE dbo.ralsaza_DemoCzasowa (dc_Program int NOT NULL PRIMARY KEY, dc_Start datetime NOT NULL)", "Błąd sprawdzania wersji próbnej") Then Return False
        If Not sql_Select(sqlConn, True, tabela, "SELECT dc_Start, GETDATE() AS teraz FROM dbo.ralsaza_DemoCzasowa WHERE dc_Program = @program", "Błąd sprawdzania wersji próbnej", Nothing, 1500, program) Then Return False
        Dim tekst As String
        Dim dzis As Date
        Dim start As Date
        If tabela.Rows.Count = 0 Then
            If Not sql_Exec(sqlConn, True, "INSERT INTO dbo.ralsaza_DemoCzasowa (dc_Program, dc_Start) VALUES (@program, GETDATE())", "Błąd zapisu wersji próbnej", Nothing, program) Then Return False
            start = Date.Today
            dzis = Date.Today
            tekst = TekstStart
        Else
            start = CDate(tabela.Rows(0)("dc_Start")).Date
            dzis = CDate(tabela.Rows(0)("teraz")).Date
            tekst = TekstTrwa
        End If
        Dim ostatniDzien As Date = start.AddDays(9)
        Dim wTrakcie As Boolean = dzis >= start AndAlso dzis <= ostatniDzien
        If wTrakcie Then
            Demo = False
            demodata = ostatniDzien
            lb_demo.Visible = True
        Else
            tekst = TekstKoniec
        End If
        If Not Cicho Then info(Tekst_RALSAZA(tekst, RegProj, ostatniDzien))
        Return wTrakcie
    End Function

    Private Shared Function Tekst_RALSAZA(ByVal tekst As String, ByVal RegProj As String, ByVal data As Date) As String
        tekst = tekst.Replace("<cr>", vbCrLf).Replace("<RegProj>", RegProj).Replace("<DemoData>", dt2str(data, Daty2StrEnum.Dt2StrPolska))
        Return Text.RegularExpressions.Regex.Replace(tekst, "</?[a-zA-Z]+>", "")
    End Function
End Class
