' Stand-in for the maker's connection dialog (library Wspolne_RALSAZA): server, login, password,
' Windows authentication and the database chosen from the server's list. The last server, login
' and authentication are remembered per program name in the user's application data.

Public Class fm_konfiguracja_bazy
    Inherits Form

    Public Enum RodzajUzyciaEnum
        RunTimeDB_User
        zInnegoProgramu
    End Enum

    Public Enum RodzajBazLoginEnum
        COM_NON_F9
        LoginProgramowy
    End Enum

    Public Enum ZapiszWybranaBazeEnum
        NieZapisujWybranejBazy
    End Enum

    Public com_dll As Boolean = False
    Public com_GTUserID As Integer = -1
    Public com_GTUserNazwiskoImie As String = ""
    Public com_GTUserPasswd As String = ""
    Public fmResult As Boolean = False

    Friend WithEvents tb_Serwer As New TextBox With {.Name = "tb_Serwer"}
    Friend WithEvents tb_Login As New TextBox With {.Name = "tb_Login"}
    Friend WithEvents tb_Haslo As New TextBox With {.Name = "tb_Haslo", .UseSystemPasswordChar = True}
    Friend WithEvents ch_WinAuth As New CheckBox With {.Name = "ch_WinAuth", .Text = "Autoryzacja Windows", .AutoSize = True}
    Friend WithEvents cb_Baza As New ComboBox With {.Name = "cb_Baza"}
    Friend WithEvents bt_Bazy As New Button With {.Name = "bt_Bazy", .Text = "Lista baz", .AutoSize = True}
    Friend WithEvents bt_OK As New Button With {.Name = "bt_OK", .Text = "OK", .AutoSize = True}
    Friend WithEvents bt_Anuluj As New Button With {.Name = "bt_Anuluj", .Text = "Anuluj", .AutoSize = True, .DialogResult = DialogResult.Cancel}
    Private plikUstawien As String

    Public Sub New()
        Text = "Konfiguracja połączenia z bazą danych"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 230)
        Dim y As Integer = 12
        For Each para As Object() In {New Object() {"Serwer SQL:", tb_Serwer}, New Object() {"Login:", tb_Login}, New Object() {"Hasło:", tb_Haslo}, New Object() {"", ch_WinAuth}, New Object() {"Baza danych:", cb_Baza}}
            Controls.Add(New Label With {.Text = CStr(para(0)), .Location = New Point(12, y + 3), .AutoSize = True})
            Dim c As Control = CType(para(1), Control)
            c.Location = New Point(110, y)
            c.Width = 200
            Controls.Add(c)
            y += 32
        Next
        bt_Bazy.Location = New Point(320, y - 33)
        bt_OK.Location = New Point(240, y + 10)
        bt_Anuluj.Location = New Point(320, y + 10)
        Controls.AddRange(New Control() {bt_Bazy, bt_OK, bt_Anuluj})
        AcceptButton = bt_OK
        CancelButton = bt_Anuluj
    End Sub

    Public Function Init(ByVal okno As Form, ByVal RodzajUzycia As RodzajUzyciaEnum, ByVal program As String, ByVal programXML As String, ByVal RodzajLoginu As RodzajBazLoginEnum,
                         ByVal serwer As String, ByVal login As String, ByVal haslo As String, ByVal WinAuth As Boolean, ByVal ZapiszBaze As ZapiszWybranaBazeEnum) As Boolean
        plikUstawien = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "RALSAZA", program & ".polaczenie")
        If Not String.IsNullOrEmpty(serwer) Then
            tb_Serwer.Text = serwer
            tb_Login.Text = login
            tb_Haslo.Text = haslo
            ch_WinAuth.Checked = WinAuth
        ElseIf File.Exists(plikUstawien) Then
            Dim linie As String() = File.ReadAllLines(plikUstawien)
            If linie.Length >= 3 Then
                tb_Serwer.Text = linie(0)
                tb_Login.Text = linie(1)
                ch_WinAuth.Checked = linie(2) = "1"
            End If
        End If
        Return True
    End Function

    Private Function DanePolaczenia(ByVal baza As String) As StructBazaSQL_NonCOM
        Return New StructBazaSQL_NonCOM With {.SqlSrv = tb_Serwer.Text.Trim, .SqlLogin = tb_Login.Text.Trim, .SqlHaslo = tb_Haslo.Text, .WinAuth = ch_WinAuth.Checked, .SqlBaza = baza}
    End Function

    ''' <summary>Lists the server's databases into the combo.</summary>
    Private Sub bt_Bazy_Click(sender As Object, e As EventArgs) Handles bt_Bazy.Click
        Dim tabela As New DataTable
        Try
            Using polaczenie As New SqlConnection(DanePolaczenia("").ConnectionString(Text))
                polaczenie.Open()
                If sql_Select(polaczenie, True, tabela, "SELECT name FROM sys.databases ORDER BY name", "Błąd odczytu listy baz danych") Then
                    cb_Baza.Items.Clear()
                    For Each wiersz As DataRow In tabela.Rows
                        cb_Baza.Items.Add(wiersz(0).ToString)
                    Next
                    If cb_Baza.Items.Count > 0 AndAlso cb_Baza.Text = "" Then cb_Baza.SelectedIndex = 0
                End If
            End Using
        Catch ex As Exception
            blad("Błąd połączenia z serwerem " & tb_Serwer.Text, ex)
        End Try
    End Sub

    Private Sub bt_OK_Click(sender As Object, e As EventArgs) Handles bt_OK.Click
        If cb_Baza.Text.Trim = "" Then
            blad("Wybierz bazę danych")
            Return
        End If
        Try
            Using polaczenie As New SqlConnection(DanePolaczenia(cb_Baza.Text.Trim).ConnectionString(Text))
                polaczenie.Open()
            End Using
        Catch ex As Exception
            blad("Błąd połączenia z bazą danych " & cb_Baza.Text, ex)
            Return
        End Try
        Directory.CreateDirectory(Path.GetDirectoryName(plikUstawien))
        File.WriteAllLines(plikUstawien, {tb_Serwer.Text.Trim, tb_Login.Text.Trim, If(ch_WinAuth.Checked, "1", "0")})
        fmResult = True
        DialogResult = DialogResult.OK
    End Sub

    Private Sub ch_WinAuth_CheckedChanged(sender As Object, e As EventArgs) Handles ch_WinAuth.CheckedChanged
        tb_Login.Enabled = Not ch_WinAuth.Checked
        tb_Haslo.Enabled = Not ch_WinAuth.Checked
    End Sub

    Public Sub UstawSQLDaneBaza(ByRef baza As StructBazaSQL_NonCOM)
        Dim dane As StructBazaSQL_NonCOM = DanePolaczenia(cb_Baza.Text.Trim)
        baza.SqlSrv = dane.SqlSrv
        baza.SqlLogin = dane.SqlLogin
        baza.SqlHaslo = dane.SqlHaslo
        baza.WinAuth = dane.WinAuth
        baza.SqlBaza = dane.SqlBaza
    End Sub
End Class
