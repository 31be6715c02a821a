' Part of the stand-in SQL Server: one client connection, served by one PostgreSQL connection.

Imports System.Net.Sockets
Imports NpgsqlTypes

Public Class SqlBlad
    Inherits Exception
    Public Numer As Integer
    Public Sub New(ByVal nr As Integer, ByVal tekst As String)
        MyBase.New(tekst)
        Numer = nr
    End Sub
End Class

Public Class Sesja
    Private ReadOnly klient As TcpClient
    Private strumien As NetworkStream
    Private pg As NpgsqlConnection
    Private transakcja As NpgsqlTransaction
    Private rozmiarPakietu As Integer = 4096
    Private numerTransakcji As Long = 0
    Private odp As Odpowiedz
    Private jestRpc As Boolean

    Public Sub New(ByVal k As TcpClient)
        klient = k
    End Sub

    Public Sub Obsluz()
        Try
            strumien = klient.GetStream
            Do
                Dim p As Pakiet = CzytajPakiet(strumien)
                If p Is Nothing Then Exit Do
                Select Case p.Typ
                    Case PreLogin : OdpowiedzPreLogin()
                    Case Login7 : If Not Zaloguj(p.Dane) Then Exit Do
                    Case SqlBatch : Wsad(p.Dane)
                    Case Rpc : WywolanieRpc(p.Dane)
                    Case MenedzerTransakcji : ZadanieTransakcji(p.Dane)
                    ' SQL Server cancels the running request when an attention arrives; here every
                    ' message is answered before the next is read, so nothing is running and only
                    ' the acknowledging DONE goes back.
                    Case Uwaga
                        odp = New Odpowiedz
                        odp.Done(&HFD, DoneAttn, 0)
                        Wyslij()
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("SerwerSQL: " & ex.ToString)
        Finally
            If pg IsNot Nothing Then pg.Dispose()
            klient.Close()
        End Try
    End Sub

    Private Sub Wyslij()
        WyslijPakiet(strumien, TypOdpowiedzi, odp.Bajty, rozmiarPakietu)
    End Sub

    Private Sub OdpowiedzPreLogin()
        Dim d As Byte() = {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF, 15, 0, 7, 208, 0, 0, 2, 0, 0}
        WyslijPakiet(strumien, TypOdpowiedzi, d, rozmiarPakietu)
    End Sub

    Private Shared Function Pole(ByVal d As Byte(), ByVal pozycja As Integer) As String
        Dim przesuniecie As Integer = BitConverter.ToUInt16(d, pozycja)
        Dim dlugosc As Integer = BitConverter.ToUInt16(d, pozycja + 2)
        Return Encoding.Unicode.GetString(d, przesuniecie, dlugosc * 2)
    End Function

    Private Function Zaloguj(ByVal d As Byte()) As Boolean
        Dim wersja As Byte() = {d(7), d(6), d(5), d(4)}
        Dim uzytkownik As String = Pole(d, 40)
        Dim przesuniecie As Integer = BitConverter.ToUInt16(d, 44)
        Dim haslo(BitConverter.ToUInt16(d, 46) * 2 - 1) As Byte
        For i As Integer = 0 To haslo.Length - 1
            Dim b As Integer = d(przesuniecie + i) Xor &HA5
            haslo(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
        Next
        Dim baza As String = Pole(d, 68)
        ' SQL Server's master is a database of its own; here an empty name or master opens
        ' PostgreSQL's postgres database, and the client is then told that postgres is its
        ' database.
        If baza = "" OrElse baza.Equals("master", StringComparison.OrdinalIgnoreCase) Then baza = "postgres"
        rozmiarPakietu = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(d, 8)))
        odp = New Odpowiedz
        Try
            Dim cs As New NpgsqlConnectionStringBuilder With {.Host = PgHost, .Port = PgPort, .Database = baza, .Username = uzytkownik,
                .Password = Encoding.Unicode.GetString(haslo), .Pooling = False, .CommandTimeout = 600}
            pg = New NpgsqlConnection(cs.ConnectionString)
            pg.Open()
        Catch ex As Exception
            ' Any failure to open PostgreSQL, whether bad credentials, an unreachable server or a
            ' missing database, is answered as SQL Server's login failure 18456, and the session
            ' then ends.
            odp.Blad(18456, 14, "Login failed for user '" & uzytkownik & "'.")
            odp.Done(&HFD, DoneError, 0)
            Wyslij()
            Return False
        End Try
        odp.EnvChange(1, baza, "master")
        odp.EnvChangeBajty(7, Kolacja, New Byte() {})
        odp.EnvChange(4, rozmiarPakietu.ToString, "4096")
        odp.LoginAck(wersja)
        odp.Done(&HFD, 0, 0)
        Wyslij()
        Return True
    End Function

    Private Shared Function PoNaglowkach(ByVal d As Byte()) As Integer
        Return BitConverter.ToInt32(d, 0)
    End Function

    Private Sub Wsad(ByVal d As Byte())
        Dim start As Integer = PoNaglowkach(d)
        jestRpc = False
        Wykonaj(Encoding.Unicode.GetString(d, start, d.Length - start), New List(Of NpgsqlParameter))
    End Sub

    ''' <summary>RPC: sp_executesql with its statement, parameter list and parameter values.</summary>
    Private Sub WywolanieRpc(ByVal d As Byte())
        Dim r As New BinaryReader(New MemoryStream(d))
        r.ReadBytes(PoNaglowkach(d))
        jestRpc = True
        Dim nazwa As UShort = r.ReadUInt16
        Dim procedura As String
        If nazwa = &HFFFF Then
            procedura = If(r.ReadUInt16 = 10, "sp_executesql", "?")
        Else
            procedura = Encoding.Unicode.GetString(r.ReadBytes(nazwa * 2))
        End If
        r.ReadUInt16()
        Dim wartosci As New List(Of KeyValuePair(Of String, Object))
        While r.BaseStream.Position < r.BaseStream.Length
            Dim nazwaParametru As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte * 2))
            r.ReadByte()
            wartosci.Add(New KeyValuePair(Of String, Object)(nazwaParametru, CzytajWartosc(r)))
        End While
        ' SQL Server runs any stored procedure by RPC; here only sp_executesql, by name or by id
        ' 10, is run, and every other name, including procedures kept by CREATE PROCEDURE, gets
        ' error 2812.
        If Not procedura.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse wartosci.Count = 0 Then
            odp = New Odpowiedz
            odp.Blad(2812, 16, "Could not find stored procedure '" & procedura & "'.")
            odp.Done(&HFE, DoneError, 0)
            Wyslij()
            Return
        End If
        Dim parametry As New List(Of NpgsqlParameter)
        ' SQL Server types the parameters by the declaration list, the second value; here that
        ' list is skipped, each value keeps the type its TDS encoding gave, and strings and nulls
        ' go as Unknown so PostgreSQL infers their type.
        For Each para As KeyValuePair(Of String, Object) In wartosci.Skip(2)
            Dim p As New NpgsqlParameter(para.Key.TrimStart("@"c).ToLowerInvariant, If(para.Value, DBNull.Value))
            If TypeOf para.Value Is String Then p.NpgsqlDbType = NpgsqlDbType.Unknown
            If para.Value Is Nothing Then p.NpgsqlDbType = NpgsqlDbType.Unknown
            parametry.Add(p)
        Next
        Wykonaj(CStr(wartosci(0).Value), parametry)
    End Sub

    Private Shared Function CzytajWartosc(ByVal r As BinaryReader) As Object
        Dim typ As Byte = r.ReadByte
        Select Case typ
            Case &H26, &H68, &H6D, &H6F, &H6E, &H6A, &H6C
                Dim maks As Byte = r.ReadByte
                If typ = &H6A OrElse typ = &H6C Then r.ReadBytes(2)
                Dim skala As Integer = 0
                Dim dl As Byte = r.ReadByte
                If dl = 0 Then Return Nothing
                Dim b As Byte() = r.ReadBytes(dl)
                Select Case typ
                    Case &H68 : Return b(0) <> 0
                    Case &H26 : Return If(dl = 8, CObj(BitConverter.ToInt64(b, 0)), If(dl = 4, CObj(BitConverter.ToInt32(b, 0)), If(dl = 2, CObj(BitConverter.ToInt16(b, 0)), CObj(CInt(b(0))))))
                    Case &H6D : Return If(dl = 8, BitConverter.ToDouble(b, 0), CDbl(BitConverter.ToSingle(b, 0)))
                    Case &H6F
                        If dl = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
                    ' Decimal, numeric and money values, which SQL Server accepts, are read here
                    ' but then rejected with 8016.
                    Case Else
                        Throw New SqlBlad(8016, "The incoming parameter type is not supported by the stand-in.")
                End Select
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD
                Dim maks As UShort = r.ReadUInt16
                If typ <> &HA5 AndAlso typ <> &HAD Then r.ReadBytes(5)
                Dim bajty As Byte()
                If maks = &HFFFF Then
                    Dim calosc As ULong = r.ReadUInt64
                    If calosc = ULong.MaxValue Then Return Nothing
                    Dim m As New MemoryStream
                    Do
                        Dim kawalek As Integer = r.ReadInt32
                        If kawalek = 0 Then Exit Do
                        m.Write(r.ReadBytes(kawalek), 0, kawalek)
                    Loop
                    bajty = m.ToArray
                Else
                    Dim dl As UShort = r.ReadUInt16
                    If dl = &HFFFF Then Return Nothing
                    bajty = r.ReadBytes(dl)
                End If
                If typ = &HA5 OrElse typ = &HAD Then Return bajty
                Return If(typ = &HE7 OrElse typ = &HEF, Encoding.Unicode.GetString(bajty), Encoding.Latin1.GetString(bajty))
            Case &H22, &H23, &H63
                r.ReadInt32()
                If typ <> &H22 Then r.ReadBytes(5)
                Dim dl As Integer = r.ReadInt32
                If dl = -1 Then Return Nothing
                Dim bajty As Byte() = r.ReadBytes(dl)
                Return If(typ = &H22, CObj(bajty), If(typ = &H63, Encoding.Unicode.GetString(bajty), Encoding.Latin1.GetString(bajty)))
            Case Else
                Throw New SqlBlad(8016, "The incoming parameter type 0x" & typ.ToString("X2") & " is not supported by the stand-in.")
        End Select
    End Function

    ''' <summary>Transaction manager requests: begin, commit, rollback.</summary>
    Private Sub ZadanieTransakcji(ByVal d As Byte())
        Dim start As Integer = PoNaglowkach(d)
        Dim rodzaj As UShort = BitConverter.ToUInt16(d, start)
        odp = New Odpowiedz
        Try
            Select Case rodzaj
                ' Only begin, commit and rollback are handled; the request's isolation level and
                ' transaction name are not read, and the descriptor sent back is a per-session
                ' counter.
                Case 5
                    transakcja = pg.BeginTransaction()
                    numerTransakcji += 1
                    odp.EnvChangeBajty(8, BitConverter.GetBytes(numerTransakcji), New Byte() {})
                Case 7, 8
                    If transakcja IsNot Nothing Then
                        If rodzaj = 7 Then transakcja.Commit() Else transakcja.Rollback()
                        transakcja.Dispose()
                        transakcja = Nothing
                    End If
                    odp.EnvChangeBajty(CByte(If(rodzaj = 7, 9, 10)), New Byte() {}, BitConverter.GetBytes(numerTransakcji))
                Case Else
                    Throw New SqlBlad(8509, "The transaction manager request is not supported by the stand-in.")
            End Select
            odp.Done(&HFD, 0, 0)
        Catch ex As Exception
            odp.Blad(If(TypeOf ex Is SqlBlad, CType(ex, SqlBlad).Numer, 50000), 16, ex.Message)
            odp.Done(&HFD, DoneError, 0)
        End Try
        Wyslij()
    End Sub

    ''' <summary>Runs a batch: its statements in order, each result or count answered; the first error ends it.</summary>
    Private Sub Wykonaj(ByVal sql As String, ByVal parametry As List(Of NpgsqlParameter))
        odp = New Odpowiedz
        Dim zakonczenie As Byte = If(jestRpc, CByte(&HFF), CByte(&HFD))
        Try
            Dim l As List(Of Leksem) = Leksemy(sql)
            Dim z As List(Of Leksem) = Znaczace(l)
            If z.Count >= 2 AndAlso (z(0).Jest("CREATE") OrElse z(0).Jest("ALTER")) AndAlso (z(1).Jest("PROC") OrElse z(1).Jest("PROCEDURE")) Then
                Procedura(l, sql)
            Else
                For Each jedno As List(Of Leksem) In Polecenia(l)
                    Polecenie(jedno, parametry, zakonczenie)
                Next
            End If
            If jestRpc Then
                odp.StatusPowrotu()
                odp.Done(&HFE, 0, 0)
            Else
                odp.Done(&HFD, 0, 0)
            End If
        Catch ex As Exception
            Dim numer As Integer = 50000
            Dim tekst As String = ex.Message
            If TypeOf ex Is SqlBlad Then numer = CType(ex, SqlBlad).Numer
            If TypeOf ex Is PostgresException Then
                Dim pe As PostgresException = CType(ex, PostgresException)
                tekst = pe.MessageText
                ' Only three SQLSTATEs get SQL Server numbers: missing table 208, duplicate key
                ' 2627 and syntax error 102; every other PostgreSQL error goes out as 50000.
                numer = If(pe.SqlState = "42P01", 208, If(pe.SqlState = "23505", 2627, If(pe.SqlState = "42601", 102, 50000)))
            End If
            odp.Blad(numer, 16, tekst)
            odp.Done(If(jestRpc, CByte(&HFE), CByte(&HFD)), DoneError, 0)
        End Try
        Wyslij()
    End Sub

    ''' <summary>Runs one statement under a savepoint when a transaction is open.</summary>
    Private Sub Polecenie(ByVal l As List(Of Leksem), ByVal parametry As List(Of NpgsqlParameter), ByVal zakonczenie As Byte)
        Dim z As List(Of Leksem) = Znaczace(l)
        PodSavepointem(Sub()
                ' SQL Server takes any condition after IF; here only IF [NOT] EXISTS (subquery) is
                ' run, as PostgreSQL's SELECT EXISTS, and each branch is run as one statement, so
                ' a BEGIN...END block is not split.
                If z(0).Jest("IF") Then
                    Dim i As Integer = l.IndexOf(z(1))
                    Dim negacja As Boolean = z(1).Jest("NOT")
                    If negacja Then i = NastepnyZnaczacy(l, i + 1)
                    If Not l(i).Jest("EXISTS") Then Throw New SqlBlad(102, "The stand-in runs IF only as IF [NOT] EXISTS (...).")
                    Dim otwarcie As Integer = NastepnyZnaczacy(l, i + 1)
                    Dim koniec As Integer = Zamkniecie(l, otwarcie)
                    Dim warunek As Boolean
                    Using cmd As New NpgsqlCommand("SELECT EXISTS " & NaPostgres(l.GetRange(otwarcie, koniec - otwarcie + 1)), pg)
                        cmd.Parameters.AddRange(parametry.Select(Function(p) p.Clone).ToArray)
                        warunek = CBool(cmd.ExecuteScalar) Xor negacja
                    End Using
                    Dim e As Integer = IndeksElse(l, koniec + 1)
                    Dim galaz As List(Of Leksem)
                    If warunek Then
                        galaz = l.GetRange(koniec + 1, If(e < 0, l.Count, e) - koniec - 1)
                    Else
                        galaz = If(e < 0, New List(Of Leksem), l.GetRange(e + 1, l.Count - e - 1))
                    End If
                    If Znaczace(galaz).Count > 0 Then Polecenie(galaz, parametry, zakonczenie)
                ElseIf z(0).Jest("DROP") AndAlso (z(1).Jest("PROC") OrElse z(1).Jest("PROCEDURE")) Then
                    Dim od As Integer = l.IndexOf(z(1)) + 1
                    Do
                        Dim nazwa As String = NazwaProcedury(l, od)
                        If Katalog("DELETE FROM sys.procedury_zastepcze WHERE nazwa = @nazwa", nazwa, Nothing) = 0 Then
                            Throw New SqlBlad(3701, "Cannot drop the procedure '" & nazwa & "', because it does not exist or you do not have permission.")
                        End If
                        Dim n As Integer = NastepnyZnaczacy(l, od)
                        If n < 0 OrElse l(n).Tekst <> "," Then Exit Do
                        od = n + 1
                    Loop
                    odp.Done(zakonczenie, DoneMore, 0)
                Else
                    Using cmd As New NpgsqlCommand(NaPostgres(l), pg)
                        cmd.Parameters.AddRange(parametry.Select(Function(p) p.Clone).ToArray)
                        Using czytnik As NpgsqlDataReader = cmd.ExecuteReader
                            If czytnik.FieldCount > 0 Then
                                Dim nazwy As New List(Of String)
                                Dim typy As New List(Of Type)
                                For k As Integer = 0 To czytnik.FieldCount - 1
                                    nazwy.Add(czytnik.GetName(k))
                                    typy.Add(czytnik.GetFieldType(k))
                                Next
                                Dim wiersze As New List(Of Object())
                                While czytnik.Read
                                    Dim w(czytnik.FieldCount - 1) As Object
                                    For k As Integer = 0 To w.Length - 1
                                        w(k) = If(czytnik.IsDBNull(k), Nothing, czytnik.GetValue(k))
                                    Next
                                    wiersze.Add(w)
                                End While
                                odp.Wynik(nazwy, typy, wiersze)
                                odp.Done(zakonczenie, DoneMore Or DoneCount, wiersze.Count)
                            Else
                                czytnik.Close()
                                Dim ile As Integer = czytnik.RecordsAffected
                                odp.Done(zakonczenie, If(ile >= 0, DoneMore Or DoneCount, DoneMore), Math.Max(ile, 0))
                            End If
                        End Using
                    End Using
                End If
        End Sub)
    End Sub

    ''' <summary>Runs the work; inside a transaction under a savepoint, so a failed statement does not end the transaction.</summary>
    Private Sub PodSavepointem(ByVal praca As Action)
        If transakcja Is Nothing Then
            praca()
            Return
        End If
        transakcja.Save("tds")
        Try
            praca()
            transakcja.Release("tds")
        Catch
            transakcja.Rollback("tds")
            Throw
        End Try
    End Sub

    Private Function Katalog(ByVal sql As String, ByVal nazwa As String, ByVal definicja As String) As Integer
        Using cmd As New NpgsqlCommand(sql, pg)
            cmd.Parameters.AddWithValue("nazwa", nazwa)
            If definicja IsNot Nothing Then cmd.Parameters.AddWithValue("definicja", definicja)
            Return cmd.ExecuteNonQuery
        End Using
    End Function

    ''' <summary>CREATE or ALTER PROCEDURE: the text kept in the stand-in's catalogue, with SQL Server's rules.</summary>
    Private Sub Procedura(ByVal l As List(Of Leksem), ByVal sql As String)
        Dim z As List(Of Leksem) = Znaczace(l)
        Dim od As Integer = l.IndexOf(z(1)) + 1
        Dim nazwa As String = NazwaProcedury(l, od)
        Dim definicja As String = sql.Trim
        PodSavepointem(Sub()
                ' SQL Server parses the body when the procedure is created; here the batch text is
                ' stored unchecked, and ALTER stores it with its first five characters replaced by
                ' CREATE.
                If z(0).Jest("CREATE") Then
                    If Istnieje(nazwa) Then
                        Throw New SqlBlad(2714, "There is already an object named '" & nazwa & "' in the database.")
                    End If
                    Katalog("INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES (@nazwa, @definicja)", nazwa, definicja)
                Else
                    definicja = "CREATE" & definicja.Substring(5)
                    If Katalog("UPDATE sys.procedury_zastepcze SET definicja = @definicja WHERE nazwa = @nazwa", nazwa, definicja) = 0 Then
                        Throw New SqlBlad(208, "Invalid object name '" & nazwa & "'.")
                    End If
                End If
        End Sub)
        odp.Done(If(jestRpc, CByte(&HFF), CByte(&HFD)), DoneMore, 0)
    End Sub

    Private Function Istnieje(ByVal nazwa As String) As Boolean
        Using cmd As New NpgsqlCommand("SELECT EXISTS (SELECT 1 FROM sys.procedury_zastepcze WHERE nazwa = @nazwa)", pg)
            cmd.Parameters.AddWithValue("nazwa", nazwa)
            Return CBool(cmd.ExecuteScalar)
        End Using
    End Function
End Class
