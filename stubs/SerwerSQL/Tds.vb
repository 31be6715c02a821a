' Part of the stand-in SQL Server: TDS packets and the tokens of a server's response (MS-TDS).

Public Class Pakiet
    Public Typ As Byte
    Public Status As Byte
    Public Dane As Byte()
End Class

Public Module TdsTyp
    Public Const SqlBatch As Byte = 1, Rpc As Byte = 3, TypOdpowiedzi As Byte = 4, Uwaga As Byte = 6, MenedzerTransakcji As Byte = 14, Login7 As Byte = 16, PreLogin As Byte = 18
    Public Const DoneMore As UShort = &H1, DoneError As UShort = &H2, DoneCount As UShort = &H10, DoneAttn As UShort = &H20
    Public ReadOnly Kolacja As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    ''' <summary>Reads one message (its packets joined); Nothing when the client has gone.</summary>
    Public Function CzytajPakiet(ByVal s As Stream) As Pakiet
        Dim wynik As New MemoryStream
        Dim p As New Pakiet
        Do
            Dim naglowek As Byte() = CzytajDokladnie(s, 8)
            If naglowek Is Nothing Then Return Nothing
            p.Typ = naglowek(0)
            p.Status = naglowek(1)
            Dim dlugosc As Integer = naglowek(2) * 256 + naglowek(3)
            Dim dane As Byte() = CzytajDokladnie(s, dlugosc - 8)
            If dane Is Nothing Then Return Nothing
            wynik.Write(dane, 0, dane.Length)
        Loop Until (p.Status And 1) = 1
        p.Dane = wynik.ToArray
        Return p
    End Function

    Private Function CzytajDokladnie(ByVal s As Stream, ByVal ile As Integer) As Byte()
        Dim bufor(ile - 1) As Byte
        Dim przeczytane As Integer = 0
        While przeczytane < ile
            Dim n As Integer = s.Read(bufor, przeczytane, ile - przeczytane)
            If n <= 0 Then Return Nothing
            przeczytane += n
        End While
        Return bufor
    End Function

    ''' <summary>Sends a message, split into packets of the negotiated size.</summary>
    Public Sub WyslijPakiet(ByVal s As Stream, ByVal typ As Byte, ByVal dane As Byte(), ByVal rozmiar As Integer)
        Dim pozycja As Integer = 0
        Dim numer As Byte = 1
        Do
            Dim ile As Integer = Math.Min(rozmiar - 8, dane.Length - pozycja)
            Dim ostatni As Boolean = pozycja + ile >= dane.Length
            ' The SPID and window bytes of each header are sent as 0, where SQL Server puts the
            ' session's id in the SPID.
            Dim naglowek As Byte() = {typ, CByte(If(ostatni, 1, 0)), CByte((ile + 8) >> 8), CByte((ile + 8) And 255), 0, 0, numer, 0}
            s.Write(naglowek, 0, 8)
            s.Write(dane, pozycja, ile)
            pozycja += ile
            numer = CByte((numer + 1) And 255)
            If ostatni Then Exit Do
        Loop
        s.Flush()
    End Sub
End Module

''' <summary>Builds the tokens of one response.</summary>
Public Class Odpowiedz
    Public ReadOnly Bufor As New MemoryStream
    ''' <summary>Types sent with a length byte; every other type goes as nvarchar(max) or varbinary(max) (PLP).</summary>
    Private Shared ReadOnly StalejDlugosci As Type() = {GetType(Integer), GetType(Long), GetType(Short), GetType(Boolean), GetType(Double), GetType(Single), GetType(Decimal), GetType(DateTime)}
    Private ReadOnly w As New BinaryWriter(Bufor)

    Public Sub BVarchar(ByVal tekst As String)
        w.Write(CByte(tekst.Length))
        w.Write(Encoding.Unicode.GetBytes(tekst))
    End Sub

    Public Sub UsVarchar(ByVal tekst As String)
        w.Write(CUShort(tekst.Length))
        w.Write(Encoding.Unicode.GetBytes(tekst))
    End Sub

    Private Sub Token(ByVal typ As Byte, ByVal tresc As Action(Of Odpowiedz))
        Dim t As New Odpowiedz
        tresc(t)
        w.Write(typ)
        w.Write(CUShort(t.Bufor.Length))
        w.Write(t.Bufor.ToArray)
    End Sub

    Public Sub EnvChange(ByVal rodzaj As Byte, ByVal nowa As String, ByVal stara As String)
        Token(&HE3, Sub(t)
                        t.w.Write(rodzaj)
                        t.BVarchar(nowa)
                        t.BVarchar(stara)
                    End Sub)
    End Sub

    Public Sub EnvChangeBajty(ByVal rodzaj As Byte, ByVal nowa As Byte(), ByVal stara As Byte())
        Token(&HE3, Sub(t)
                        t.w.Write(rodzaj)
                        t.w.Write(CByte(nowa.Length)) : t.w.Write(nowa)
                        t.w.Write(CByte(stara.Length)) : t.w.Write(stara)
                    End Sub)
    End Sub

    Public Sub LoginAck(ByVal wersjaTds As Byte())
        Token(&HAD, Sub(t)
                        t.w.Write(CByte(1))
                        t.w.Write(wersjaTds)
                        t.BVarchar("Microsoft SQL Server")
                        t.w.Write(New Byte() {15, 0, 7, 208})
                    End Sub)
    End Sub

    Public Sub Blad(ByVal numer As Integer, ByVal klasa As Byte, ByVal tekst As String)
        Token(&HAA, Sub(t)
                        t.w.Write(numer)
                        t.w.Write(CByte(1))
                        t.w.Write(klasa)
                        t.UsVarchar(tekst)
                        t.BVarchar("SerwerSQL")
                        t.BVarchar("")
                        ' The line number is always 1 and the procedure name is empty, whatever
                        ' statement failed.
                        t.w.Write(1)
                    End Sub)
    End Sub

    Public Sub Done(ByVal token As Byte, ByVal status As UShort, ByVal wiersze As Long)
        w.Write(token)
        w.Write(status)
        ' CurCmd is always 0, where SQL Server puts the kind of statement that finished.
        w.Write(CUShort(0))
        w.Write(wiersze)
    End Sub

    Public Sub StatusPowrotu()
        w.Write(CByte(&H79))
        ' The return status is always 0, since no procedure body runs here to set another.
        w.Write(0)
    End Sub

    ''' <summary>COLMETADATA and ROW tokens of one result.</summary>
    Public Sub Wynik(ByVal nazwy As List(Of String), ByVal typy As List(Of Type), ByVal wiersze As List(Of Object()))
        Dim skale(typy.Count - 1) As Integer
        For k As Integer = 0 To typy.Count - 1
            If typy(k) Is GetType(Decimal) Then
                For Each r As Object() In wiersze
                    If TypeOf r(k) Is Decimal Then skale(k) = Math.Max(skale(k), (Decimal.GetBits(CDec(r(k)))(3) >> 16) And 255)
                Next
            End If
        Next
        w.Write(CByte(&H81))
        w.Write(CUShort(nazwy.Count))
        For k As Integer = 0 To nazwy.Count - 1
            w.Write(0)
            w.Write(CUShort(1))
            Dim t As Type = typy(k)
            If t Is GetType(Integer) Then
                w.Write(New Byte() {&H26, 4})
            ElseIf t Is GetType(Long) Then
                w.Write(New Byte() {&H26, 8})
            ElseIf t Is GetType(Short) Then
                w.Write(New Byte() {&H26, 2})
            ElseIf t Is GetType(Boolean) Then
                w.Write(New Byte() {&H68, 1})
            ElseIf t Is GetType(Double) OrElse t Is GetType(Single) Then
                w.Write(New Byte() {&H6D, 8})
            ElseIf t Is GetType(Decimal) Then
                ' Precision is always 38 and the scale is the largest among the rows' values, not
                ' the column's declared precision and scale.
                w.Write(New Byte() {&H6A, 17, 38, CByte(skale(k))})
            ElseIf t Is GetType(DateTime) Then
                ' Timestamps go out as the 8-byte datetime, so fractions of a second are rounded
                ' to 1/300 s, unlike datetime2.
                w.Write(New Byte() {&H6F, 8})
            ElseIf t Is GetType(Byte()) Then
                w.Write(CByte(&HA5)) : w.Write(UShort.MaxValue)
            Else
                w.Write(CByte(&HE7)) : w.Write(UShort.MaxValue) : w.Write(Kolacja)
            End If
            BVarchar(nazwy(k))
        Next
        For Each r As Object() In wiersze
            w.Write(CByte(&HD1))
            For k As Integer = 0 To r.Length - 1
                Wartosc(typy(k), r(k), skale(k))
            Next
        Next
    End Sub

    Private Sub Wartosc(ByVal t As Type, ByVal v As Object, ByVal skala As Integer)
        Dim pusta As Boolean = v Is Nothing OrElse TypeOf v Is DBNull
        If Not StalejDlugosci.Contains(t) Then
            If pusta Then
                w.Write(ULong.MaxValue)
                Return
            End If
            Dim bajty As Byte() = If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
            w.Write(CULng(bajty.Length))
            If bajty.Length > 0 Then
                w.Write(bajty.Length)
                w.Write(bajty)
            End If
            w.Write(0)
            Return
        End If
        If pusta Then
            w.Write(CByte(0))
        ElseIf t Is GetType(Integer) Then
            w.Write(CByte(4)) : w.Write(CInt(v))
        ElseIf t Is GetType(Long) Then
            w.Write(CByte(8)) : w.Write(CLng(v))
        ElseIf t Is GetType(Short) Then
            w.Write(CByte(2)) : w.Write(CShort(v))
        ElseIf t Is GetType(Boolean) Then
            w.Write(CByte(1)) : w.Write(CByte(If(CBool(v), 1, 0)))
        ElseIf t Is GetType(Decimal) Then
            Dim d As Decimal = CDec(v)
            Dim calkowita As Numerics.BigInteger = Numerics.BigInteger.Parse(Math.Abs(Decimal.Round(d, skala)).ToString("F" & skala, Globalization.CultureInfo.InvariantCulture).Replace(".", ""))
            Dim bajty(15) As Byte
            Dim zrodlo As Byte() = calkowita.ToByteArray
            Array.Copy(zrodlo, bajty, Math.Min(16, zrodlo.Length))
            w.Write(CByte(17)) : w.Write(CByte(If(d < 0, 0, 1))) : w.Write(bajty)
        ElseIf t Is GetType(DateTime) Then
            Dim dt As DateTime = CDate(v)
            w.Write(CByte(8))
            w.Write(CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays))
            w.Write(CUInt(Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3)))
        Else
            w.Write(CByte(8)) : w.Write(Convert.ToDouble(v))
        End If
    End Sub

    Public Function Bajty() As Byte()
        w.Flush()
        Return Bufor.ToArray
    End Function
End Class
