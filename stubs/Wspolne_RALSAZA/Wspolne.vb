' Stand-in for the maker's shared library Wspolne_RALSAZA (no registry serves it): the helper
' modules and the connection data class that the program calls, each doing its work for real.

Public Module Wspolne_RALSAZA

    Public Enum Daty2StrEnum
        Dt2StrPolska
    End Enum

    ''' <summary>Error box; the exception's message is added below the text.</summary>
    Public Sub blad(ByVal tekst As String, Optional ByVal ex As Exception = Nothing, Optional ByVal tytul As Object = Nothing, Optional ByVal wlasciciel As Object = Nothing)
        If ex IsNot Nothing Then tekst &= NewLine(2) & ex.Message
        MessageBox.Show(tekst, If(tytul Is Nothing, "Błąd", tytul.ToString), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub info(ByVal tekst As String)
        MessageBox.Show(tekst, "Informacja", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public Function NewLine(ByVal ile As Integer) As String
        Return String.Concat(Enumerable.Repeat(vbCrLf, Math.Max(ile, 0)))
    End Function

    ''' <summary>Shows a tip beside the control for the given number of seconds.</summary>
    Public Sub TipShowUni(ByVal kontrolka As Control, ByVal tip As ToolTip, ByVal tekst As String, ByVal Balon As Boolean, ByVal sekundy As Double)
        tip.IsBalloon = Balon
        tip.Show(tekst, kontrolka, kontrolka.Width \ 2, kontrolka.Height \ 2, CInt(sekundy * 1000))
    End Sub

    Public Function dt2str(ByVal data As Date, ByVal format As Daty2StrEnum) As String
        Return data.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Brings the form to the front of all windows.</summary>
    Public Sub MeTopMost(ByVal okno As Form)
        okno.TopMost = True
        okno.Activate()
        okno.TopMost = False
    End Sub
End Module

Public Module SQL_Wspolne

    Private Function Komenda(ByVal polaczenie As SqlConnection, ByVal sql As String, ByVal trans As SqlTransaction, ByVal czas As Integer, ByVal parametry As SqlParameter()) As SqlCommand
        Dim cmd As New SqlCommand(sql, polaczenie, trans)
        cmd.CommandTimeout = czas
        If parametry IsNot Nothing Then cmd.Parameters.AddRange(parametry)
        Return cmd
    End Function

    ''' <summary>Fills the table (emptied first, created when Nothing); a False in gives False out and runs nothing.</summary>
    Public Function sql_Select(ByVal polaczenie As SqlConnection, ByVal ok As Boolean, ByRef tabela As DataTable, ByVal sql As String, ByVal tekstBledu As String,
                               Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal czas As Integer = 1500, Optional ByVal parametry As SqlParameter() = Nothing) As Boolean
        If Not ok Then Return False
        If tabela Is Nothing Then tabela = New DataTable
        tabela.PrimaryKey = Nothing
        tabela.Constraints.Clear()
        tabela.Clear()
        tabela.Columns.Clear()
        Try
            Using cmd As SqlCommand = Komenda(polaczenie, sql, trans, czas, parametry), adapter As New SqlDataAdapter(cmd)
                adapter.Fill(tabela)
                cmd.Parameters.Clear()
            End Using
            Return True
        Catch ex As Exception
            blad(tekstBledu, ex)
            Return False
        End Try
    End Function

    Public Function sql_Exec(ByVal polaczenie As SqlConnection, ByVal ok As Boolean, ByVal sql As String, ByVal tekstBledu As String,
                             Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal parametry As SqlParameter() = Nothing, Optional ByVal czas As Integer = 1500) As Boolean
        Return sql_Exec(polaczenie, ok, New String() {sql}, tekstBledu, trans, parametry, czas)
    End Function

    ''' <summary>Runs each non-empty statement in the given transaction; stops at the first error.</summary>
    Public Function sql_Exec(ByVal polaczenie As SqlConnection, ByVal ok As Boolean, ByVal sql As String(), ByVal tekstBledu As String,
                             Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal parametry As SqlParameter() = Nothing, Optional ByVal czas As Integer = 1500) As Boolean
        If Not ok Then Return False
        Try
            For Each polecenie As String In sql
                If String.IsNullOrWhiteSpace(polecenie) Then Continue For
                Using cmd As SqlCommand = Komenda(polaczenie, polecenie, trans, czas, parametry)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                End Using
            Next
            Return True
        Catch ex As Exception
            blad(tekstBledu, ex)
            Return False
        End Try
    End Function

    Public Function str2sqlQuot(ByVal tekst As String, ByVal Unicode As Boolean) As String
        Return If(Unicode, "N'", "'") & tekst.Replace("'", "''") & "'"
    End Function

    ''' <summary>Opens SqlConn from the struct and reads GT's version and the company's name.</summary>
    Public Function UstawSQL(ByRef baza As StructBazaSQL_NonCOM, ByVal program As String, ByVal okno As Form) As Boolean
        Dim tabela As New DataTable
        Try
            baza.SqlConn = New SqlConnection(baza.ConnectionString(program))
            baza.SqlConn.Open()
        Catch ex As Exception
            blad("Błąd połączenia z bazą danych " & baza.SqlBaza, ex)
            Return False
        End Try
        If Not sql_Select(baza.SqlConn, True, tabela, "SELECT CONVERT(nvarchar(50), value) AS wer FROM sys.extended_properties WHERE class_desc = 'DATABASE' AND name = 'wer'", "Błąd odczytu wersji Insert GT") Then Return False
        If tabela.Rows.Count = 0 Then
            blad("Baza " & baza.SqlBaza & " nie jest bazą Insert GT")
            Return False
        End If
        Dim czesci As String() = tabela.Rows(0)(0).ToString.Trim.Split("."c)
        baza.GTWersja = CInt(czesci(1)) * 100 + If(czesci.Length > 2, CInt(czesci(2)), 0)
        If Not sql_Select(baza.SqlConn, True, tabela, "SELECT TOP 1 pd_Nazwa FROM dbo.pd_Firma", "Błąd odczytu danych podmiotu") Then Return False
        baza.GTNazwaPodmiotu = If(tabela.Rows.Count > 0, tabela.Rows(0)(0).ToString, "")
        Return True
    End Function
End Module

Public Module Wspolne_FirmyDB
    ''' <summary>True when the company's NIP equals the given one, digits compared; an empty one matches nothing.</summary>
    Public Function SprawdzNip(ByVal polaczenie As SqlConnection, ByVal nip As String, ByVal Komunikat As Boolean, ByVal trans As SqlTransaction) As Boolean
        Dim szukane As String = Cyfry(nip)
        If szukane.Length = 0 Then Return False
        Dim tabela As New DataTable
        If Not sql_Select(polaczenie, True, tabela, "SELECT pd_NIP FROM dbo.pd_Firma", "Błąd odczytu NIP podmiotu", trans) Then Return False
        For Each wiersz As DataRow In tabela.Rows
            If Cyfry(wiersz(0).ToString) = szukane Then Return True
        Next
        Return False
    End Function

    Private Function Cyfry(ByVal tekst As String) As String
        Return New String(If(tekst, "").Where(Function(z) Char.IsDigit(z)).ToArray)
    End Function
End Module

''' <summary>Connection and GT sign-in data; a class, since the program tests it with Is Nothing.</summary>
Public Class StructBazaSQL_NonCOM
    Public SqlConn As SqlConnection
    Public SqlSrv As String = ""
    Public SqlLogin As String = ""
    Public SqlHaslo As String = ""
    Public WinAuth As Boolean
    Public SqlBaza As String = ""
    Public GTUserId As Integer = -1
    Public GTUserNazwiskoImie As String = ""
    Public GTUserHaslo As String = ""
    Public GTMagazynId As Integer
    Public GTKasaId As Integer
    Public GTWersja As Integer
    Public GTNazwaPodmiotu As String = ""

    Friend Function ConnectionString(ByVal program As String) As String
        Dim b As New SqlConnectionStringBuilder With {.DataSource = SqlSrv, .InitialCatalog = SqlBaza, .ApplicationName = program, .IntegratedSecurity = WinAuth}
        If Not WinAuth Then
            b.UserID = SqlLogin
            b.Password = SqlHaslo
        End If
        Return b.ConnectionString
    End Function
End Class
