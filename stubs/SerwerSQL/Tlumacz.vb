' Part of the stand-in SQL Server: turns the T-SQL that the program sends into what PostgreSQL
' runs: [name] identifiers, N'' strings, SELECT TOP n, CONVERT(type, expr), T-SQL type names, and
' the pieces of a batch (statements split at ';', IF [NOT] EXISTS (...) statement [ELSE statement],
' CREATE/ALTER/DROP PROCEDURE).

Public Class Leksem
    Public Rodzaj As Char   ' W word, S string, N number, P @parameter, Q [quoted], X symbol, B blank or comment
    Public Tekst As String
    Public Sub New(ByVal r As Char, ByVal t As String)
        Rodzaj = r
        Tekst = t
    End Sub
    Public Function Jest(ByVal slowo As String) As Boolean
        Return Rodzaj = "W"c AndAlso String.Equals(Tekst, slowo, StringComparison.OrdinalIgnoreCase)
    End Function
End Class

Public Module Tlumacz

    Public Function Leksemy(ByVal sql As String) As List(Of Leksem)
        Dim wynik As New List(Of Leksem)
        Dim i As Integer = 0
        While i < sql.Length
            Dim c As Char = sql(i)
            Dim poczatek As Integer = i
            If Char.IsWhiteSpace(c) Then
                While i < sql.Length AndAlso Char.IsWhiteSpace(sql(i)) : i += 1 : End While
                wynik.Add(New Leksem("B"c, sql.Substring(poczatek, i - poczatek)))
            ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                While i < sql.Length AndAlso sql(i) <> vbLf : i += 1 : End While
                wynik.Add(New Leksem("B"c, " "))
            ElseIf c = "/"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "*"c Then
                Dim koniec As Integer = sql.IndexOf("*/", i + 2)
                i = If(koniec < 0, sql.Length, koniec + 2)
                wynik.Add(New Leksem("B"c, " "))
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim b As New StringBuilder("'")
                i += 1
                While i < sql.Length
                    If sql(i) = "'"c Then
                        If i + 1 < sql.Length AndAlso sql(i + 1) = "'"c Then
                            b.Append("''") : i += 2 : Continue While
                        End If
                        Exit While
                    End If
                    b.Append(sql(i)) : i += 1
                End While
                i += 1
                wynik.Add(New Leksem("S"c, b.Append("'").ToString))
            ElseIf c = "["c Then
                Dim koniec As Integer = sql.IndexOf("]"c, i)
                If koniec < 0 Then koniec = sql.Length - 1
                wynik.Add(New Leksem("Q"c, sql.Substring(i + 1, koniec - i - 1)))
                i = koniec + 1
            ElseIf c = """"c Then
                Dim koniec As Integer = sql.IndexOf(""""c, i + 1)
                If koniec < 0 Then koniec = sql.Length - 1
                wynik.Add(New Leksem("Q"c, sql.Substring(i + 1, koniec - i - 1)))
                i = koniec + 1
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                i += 1
                While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "@"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c) : i += 1 : End While
                wynik.Add(New Leksem(If(c = "@"c, "P"c, "W"c), sql.Substring(poczatek, i - poczatek)))
            ElseIf Char.IsDigit(c) Then
                While i < sql.Length AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                wynik.Add(New Leksem("N"c, sql.Substring(poczatek, i - poczatek)))
            Else
                Dim dwa As String = If(i + 1 < sql.Length, sql.Substring(i, 2), "")
                If dwa = "<>" OrElse dwa = "<=" OrElse dwa = ">=" OrElse dwa = "!=" Then
                    wynik.Add(New Leksem("X"c, dwa)) : i += 2
                Else
                    wynik.Add(New Leksem("X"c, c.ToString)) : i += 1
                End If
            End If
        End While
        Return wynik
    End Function

    Public Function Znaczace(ByVal l As List(Of Leksem)) As List(Of Leksem)
        Return l.Where(Function(x) x.Rodzaj <> "B"c).ToList
    End Function

    ''' <summary>Splits tokens at ';' outside parentheses.</summary>
    Public Function Polecenia(ByVal l As List(Of Leksem)) As List(Of List(Of Leksem))
        Dim wynik As New List(Of List(Of Leksem))
        Dim biezace As New List(Of Leksem)
        Dim glebokosc As Integer = 0
        For Each x As Leksem In l
            If x.Rodzaj = "X"c AndAlso x.Tekst = "(" Then glebokosc += 1
            If x.Rodzaj = "X"c AndAlso x.Tekst = ")" Then glebokosc -= 1
            If x.Rodzaj = "X"c AndAlso x.Tekst = ";" AndAlso glebokosc = 0 Then
                wynik.Add(biezace)
                biezace = New List(Of Leksem)
            Else
                biezace.Add(x)
            End If
        Next
        wynik.Add(biezace)
        Return wynik.Where(Function(p) Znaczace(p).Count > 0).ToList
    End Function

    ''' <summary>Index of the ')' that closes the '(' at index start.</summary>
    Public Function Zamkniecie(ByVal l As List(Of Leksem), ByVal start As Integer) As Integer
        Dim glebokosc As Integer = 0
        For i As Integer = start To l.Count - 1
            If l(i).Rodzaj = "X"c AndAlso l(i).Tekst = "(" Then glebokosc += 1
            If l(i).Rodzaj = "X"c AndAlso l(i).Tekst = ")" Then
                glebokosc -= 1
                If glebokosc = 0 Then Return i
            End If
        Next
        Throw New Exception("Incorrect syntax: missing ')'.")
    End Function

    Private ReadOnly Typy As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"nvarchar", "varchar"}, {"varchar", "varchar"}, {"nchar", "char"}, {"ntext", "text"}, {"image", "bytea"}, {"varbinary", "bytea"}, {"binary", "bytea"},
        {"datetime", "timestamp"}, {"smalldatetime", "timestamp"}, {"datetime2", "timestamp"}, {"tinyint", "smallint"}, {"bit", "boolean"},
        {"uniqueidentifier", "uuid"}, {"money", "numeric(19,4)"}, {"sysname", "varchar(128)"}}

    ''' <summary>PostgreSQL text of one statement's tokens.</summary>
    Public Function NaPostgres(ByVal l As List(Of Leksem)) As String
        Dim b As New StringBuilder
        Dim limit As String = Nothing
        Dim pierwszy As Boolean = True
        Dim i As Integer = 0
        While i < l.Count
            Dim x As Leksem = l(i)
            Dim nastepny As Integer = NastepnyZnaczacy(l, i + 1)
            ' TOP n or TOP (expression) becomes a LIMIT added at the statement's end, and only for
            ' a SELECT that opens the statement; a TOP in a subquery, UPDATE or DELETE passes
            ' through unchanged.
            If x.Jest("SELECT") AndAlso pierwszy AndAlso nastepny >= 0 AndAlso l(nastepny).Jest("TOP") Then
                Dim n As Integer = NastepnyZnaczacy(l, nastepny + 1)
                If l(n).Tekst = "(" Then
                    Dim z As Integer = Zamkniecie(l, n)
                    limit = NaPostgres(l.GetRange(n + 1, z - n - 1))
                    n = z
                Else
                    limit = l(n).Tekst
                End If
                b.Append("SELECT")
                i = n + 1
                pierwszy = False
                Continue While
            End If
            If x.Rodzaj <> "B"c Then pierwszy = False
            If x.Jest("CONVERT") AndAlso nastepny >= 0 AndAlso l(nastepny).Tekst = "(" Then
                Dim z As Integer = Zamkniecie(l, nastepny)
                Dim czesci As List(Of List(Of Leksem)) = Argumenty(l.GetRange(nastepny + 1, z - nastepny - 1))
                ' A third CONVERT argument, SQL Server's style code, is dropped, so date and
                ' number styles have no effect.
                b.Append("CAST(").Append(NaPostgres(czesci(1))).Append(" AS ").Append(NaPostgres(czesci(0))).Append(")")
                i = z + 1
                Continue While
            End If
            If x.Rodzaj = "W"c AndAlso Typy.ContainsKey(x.Tekst) AndAlso Not (i > 0 AndAlso l(i - 1).Tekst = ".") Then
                Dim typ As String = Typy(x.Tekst)
                ' varbinary(n) and binary(n) become bytea with no length limit, and any (max)
                ' becomes text; a size after a datetime type is left in the text as written.
                If nastepny >= 0 AndAlso l(nastepny).Tekst = "(" AndAlso typ <> "timestamp" Then
                    Dim z As Integer = Zamkniecie(l, nastepny)
                    Dim rozmiar As String = String.Concat(l.GetRange(nastepny + 1, z - nastepny - 1).Select(Function(y) y.Tekst)).Trim
                    If typ = "bytea" Then
                        b.Append("bytea")
                    ElseIf rozmiar.Equals("max", StringComparison.OrdinalIgnoreCase) Then
                        b.Append("text")
                    Else
                        b.Append(typ).Append("(").Append(rozmiar).Append(")")
                    End If
                    i = z + 1
                    Continue While
                End If
                b.Append(typ)
            ElseIf x.Rodzaj = "Q"c Then
                ' SQL Server compares names by its collation; here a bracketed name that is a
                ' plain identifier goes unquoted, so PostgreSQL folds it to lower case, and any
                ' other bracketed name is quoted in lower case.
                b.Append(If(Text.RegularExpressions.Regex.IsMatch(x.Tekst, "^[A-Za-z_][A-Za-z0-9_]*$"), x.Tekst, """" & x.Tekst.ToLowerInvariant & """"))
            ElseIf x.Rodzaj = "P"c Then
                b.Append(x.Tekst.ToLowerInvariant)
            Else
                b.Append(x.Tekst)
            End If
            i += 1
        End While
        If limit IsNot Nothing Then b.Append(" LIMIT ").Append(limit)
        Return b.ToString
    End Function

    Public Function NastepnyZnaczacy(ByVal l As List(Of Leksem), ByVal od As Integer) As Integer
        For i As Integer = od To l.Count - 1
            If l(i).Rodzaj <> "B"c Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Splits a call's arguments at commas outside parentheses.</summary>
    Private Function Argumenty(ByVal l As List(Of Leksem)) As List(Of List(Of Leksem))
        Dim wynik As New List(Of List(Of Leksem)) From {New List(Of Leksem)}
        Dim glebokosc As Integer = 0
        For Each x As Leksem In l
            If x.Tekst = "(" AndAlso x.Rodzaj = "X"c Then glebokosc += 1
            If x.Tekst = ")" AndAlso x.Rodzaj = "X"c Then glebokosc -= 1
            If x.Tekst = "," AndAlso x.Rodzaj = "X"c AndAlso glebokosc = 0 Then
                wynik.Add(New List(Of Leksem))
            Else
                wynik(wynik.Count - 1).Add(x)
            End If
        Next
        If wynik.Count < 2 Then Throw New Exception("Incorrect syntax near 'CONVERT'.")
        Return wynik
    End Function

    ''' <summary>The index of the ELSE that ends an IF's statement (outside parentheses and CASE), or -1.</summary>
    Public Function IndeksElse(ByVal l As List(Of Leksem), ByVal od As Integer) As Integer
        Dim glebokosc As Integer = 0
        Dim przypadki As Integer = 0
        For i As Integer = od To l.Count - 1
            Dim x As Leksem = l(i)
            If x.Rodzaj = "X"c AndAlso x.Tekst = "(" Then glebokosc += 1
            If x.Rodzaj = "X"c AndAlso x.Tekst = ")" Then glebokosc -= 1
            If x.Jest("CASE") Then przypadki += 1
            If x.Jest("END") AndAlso przypadki > 0 Then przypadki -= 1
            If x.Jest("ELSE") AndAlso glebokosc = 0 AndAlso przypadki = 0 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>A procedure's name without brackets and the dbo schema, in lower case.</summary>
    Public Function NazwaProcedury(ByVal l As List(Of Leksem), ByRef od As Integer) As String
        Dim czesci As New List(Of String)
        Dim i As Integer = NastepnyZnaczacy(l, od)
        Do
            czesci.Add(l(i).Tekst)
            Dim n As Integer = NastepnyZnaczacy(l, i + 1)
            If n >= 0 AndAlso l(n).Tekst = "." Then
                i = NastepnyZnaczacy(l, n + 1)
            Else
                od = i + 1
                Exit Do
            End If
        Loop
        ' Only the dbo schema is removed; any other schema stays part of the stored name.
        If czesci.Count > 1 AndAlso czesci(0).Equals("dbo", StringComparison.OrdinalIgnoreCase) Then czesci.RemoveAt(0)
        Return String.Join(".", czesci).ToLowerInvariant
    End Function
End Module
