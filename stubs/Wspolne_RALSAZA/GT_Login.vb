' Stand-in for the maker's GT sign-in dialog (library Wspolne_RALSAZA): the active users of
' pd_Uzytkownik, the password checked against the user's row.

Public Class GT_Login
    Inherits Form

    Public fmResult As Integer = -1
    Public GTUserId As Integer = -1
    Public GTNazwiskoImie As String = ""
    Public GTHaslo As String = ""
    Public GTMagazynId As Integer
    Public GTKasaId As Integer

    Friend WithEvents cb_Uzytkownik As New ComboBox With {.Name = "cb_Uzytkownik", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 220}
    Friend WithEvents tb_Haslo As New TextBox With {.Name = "tb_Haslo", .UseSystemPasswordChar = True, .Width = 220}
    Friend WithEvents bt_OK As New Button With {.Name = "bt_OK", .Text = "Zaloguj", .AutoSize = True}
    Friend WithEvents bt_Anuluj As New Button With {.Name = "bt_Anuluj", .Text = "Anuluj", .AutoSize = True, .DialogResult = DialogResult.Cancel}
    Private polaczenie As SqlConnection
    Private uzytkownicy As New DataTable

    Public Sub New()
        Text = "Logowanie do Insert GT"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 130)
        Controls.Add(New Label With {.Text = "Użytkownik:", .Location = New Point(12, 15), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Hasło:", .Location = New Point(12, 47), .AutoSize = True})
        cb_Uzytkownik.Location = New Point(110, 12)
        tb_Haslo.Location = New Point(110, 44)
        bt_OK.Location = New Point(190, 88)
        bt_Anuluj.Location = New Point(270, 88)
        Controls.AddRange(New Control() {cb_Uzytkownik, tb_Haslo, bt_OK, bt_Anuluj})
        AcceptButton = bt_OK
        CancelButton = bt_Anuluj
    End Sub

    Public Function Init(ByVal sqlConn As SqlConnection, ByVal programXML As String, ByVal Automatycznie As Boolean, ByVal UzytkownikId As Integer, ByVal Haslo As String) As Boolean
        polaczenie = sqlConn
        If Not sql_Select(polaczenie, True, uzytkownicy, "SELECT uz_Id, uz_Nazwisko + ' ' + uz_Imie AS uz_NazwiskoImie FROM dbo.pd_Uzytkownik WHERE uz_Status = 1 ORDER BY uz_Id", "Błąd odczytu użytkowników Insert GT") Then Return False
        cb_Uzytkownik.DisplayMember = "uz_NazwiskoImie"
        cb_Uzytkownik.ValueMember = "uz_Id"
        cb_Uzytkownik.DataSource = uzytkownicy
        Return uzytkownicy.Rows.Count > 0
    End Function

    Private Sub bt_OK_Click(sender As Object, e As EventArgs) Handles bt_OK.Click
        Dim tabela As New DataTable
        Dim id As Integer = CInt(cb_Uzytkownik.SelectedValue)
        If Not sql_Select(polaczenie, True, tabela, "SELECT uz_Haslo, uz_IdMagazynu, uz_IdKasy FROM dbo.pd_Uzytkownik WHERE uz_Id = @id", "Błąd logowania", Nothing, 1500,
                          {New SqlParameter("@id", SqlDbType.Int) With {.Value = id}}) OrElse tabela.Rows.Count = 0 Then Return
        If tabela.Rows(0)("uz_Haslo").ToString <> tb_Haslo.Text Then
            blad("Nieprawidłowe hasło")
            tb_Haslo.SelectAll()
            Return
        End If
        GTUserId = id
        GTNazwiskoImie = cb_Uzytkownik.Text
        GTHaslo = tb_Haslo.Text
        GTMagazynId = If(IsDBNull(tabela.Rows(0)("uz_IdMagazynu")), 0, CInt(tabela.Rows(0)("uz_IdMagazynu")))
        GTKasaId = If(IsDBNull(tabela.Rows(0)("uz_IdKasy")), 0, CInt(tabela.Rows(0)("uz_IdKasy")))
        fmResult = id
        DialogResult = DialogResult.OK
    End Sub
End Class
