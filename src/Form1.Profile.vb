' Loads and saves per-employee access profiles for the employee chosen in mgx_combo, whose uz_id
' is read from the pracownicy row at the combo's selected index. opiekun_cecha_db_load fills pairs
' of DataTables, one holding entries assigned to that employee and one holding the rest.
' KopiujPozycjeGrid moves rows between grids bound to such tables, and zapisz_profil rewrites a
' profile table from them in one transaction. The issuer flags and day limits are saved by
' deleting and reinserting the employee's single row, and LoadOgraniczenieWyst reads the issuer
' flags back. zapisane is set True after a successful load and False after any move between grids.
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class Form1


    ''' <summary>
    ''' Copies the five issuer-restriction flags of the selected employee into the ch_wyst_*
    ''' checkboxes, the reverse of zapisz_profilWyst.
    ''' </summary>
    Private Sub LoadOgraniczenieWyst()
        Dim dt_temp As New DataTable
        Dim uz_combo As String
        ' With no employee selected every checkbox is cleared and zapisane is left as it was.
        If mgx_combo.SelectedIndex >= 0 Then
            uz_combo = pracownicy.Rows(mgx_combo.SelectedIndex).Item("uz_id").ToString.Trim
        Else
            ch_wyst_FSFZ.Checked = False
            ch_wyst_ZKZD.Checked = False
            ch_wyst_MAG.Checked = False
            ch_wyst_ROZ.Checked = False
            ch_wyst_ZST.Checked = False
            Exit Sub
        End If


        Dim sql_Wyst As String = "SELECT pw_WystSprzedZakup, pw_WystZamowienia, pw_WystMagazyn, pw_WystRozrachunki, pw_WystZestawienia" &
                                  " FROM [dbo].[ralsaza_DokWystawilProfil] WHERE pw_idUzytkownika=" & uz_combo

        Dim res As Boolean = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, True, dt_temp, sql_Wyst, "Błąd odczytu informacji o blokadzie wg wystawiającego", Nothing, 1500, Nothing)
        ' Each flag falls back to False when the query failed, returned no row or holds NULL; only
        ' the first row is read, since zapisz_profilWyst keeps one row per employee.
        If res AndAlso dt_temp.Rows.Count > 0 AndAlso Not IsDBNull(dt_temp.Rows(0).Item("pw_WystSprzedZakup")) Then
            ch_wyst_FSFZ.Checked = dt_temp.Rows(0).Item("pw_WystSprzedZakup")
        Else
            ch_wyst_FSFZ.Checked = False
        End If

        If res AndAlso dt_temp.Rows.Count > 0 AndAlso Not IsDBNull(dt_temp.Rows(0).Item("pw_WystZamowienia")) Then
            ch_wyst_ZKZD.Checked = dt_temp.Rows(0).Item("pw_WystZamowienia")
        Else
            ch_wyst_ZKZD.Checked = False
        End If

        If res AndAlso dt_temp.Rows.Count > 0 AndAlso Not IsDBNull(dt_temp.Rows(0).Item("pw_WystMagazyn")) Then
            ch_wyst_MAG.Checked = dt_temp.Rows(0).Item("pw_WystMagazyn")
        Else
            ch_wyst_MAG.Checked = False
        End If

        If res AndAlso dt_temp.Rows.Count > 0 AndAlso Not IsDBNull(dt_temp.Rows(0).Item("pw_WystRozrachunki")) Then
            ch_wyst_ROZ.Checked = dt_temp.Rows(0).Item("pw_WystRozrachunki")
        Else
            ch_wyst_ROZ.Checked = False
        End If

        If res AndAlso dt_temp.Rows.Count > 0 AndAlso Not IsDBNull(dt_temp.Rows(0).Item("pw_WystZestawienia")) Then
            ch_wyst_ZST.Checked = dt_temp.Rows(0).Item("pw_WystZestawienia")
        Else
            ch_wyst_ZST.Checked = False
        End If

        ' A failed query leaves zapisane unchanged, so an earlier unsaved state is kept.
        If res Then zapisane = True
    End Sub

    ''' <summary>
    ''' Fills four pairs of tables for the selected employee: caretakers and special entries,
    ''' customer features, product groups, and product features. Each pair comes from one query run
    ''' twice, once with IN and once with NOT IN against the employee's profile rows.
    ''' </summary>
    Public Sub opiekun_cecha_db_load()
        Dim res As Boolean
        Dim uz_combo As String
        If mgx_combo.SelectedIndex >= 0 Then
            uz_combo = pracownicy.Rows(mgx_combo.SelectedIndex).Item("uz_id").ToString.Trim
        Else
            ' Clone copies only the column layout of pprac, so all eight tables become empty but
            ' keep the columns the grids expect.
            DtOpW = pprac.Clone
            DtOpN = pprac.Clone

            DtChW = pprac.Clone
            DtChN = pprac.Clone

            DtTwGrW = pprac.Clone
            DtTwGrN = pprac.Clone

            DtTwChW = pprac.Clone
            DtTwChN = pprac.Clone
            Exit Sub
        End If
        ' The warning does not stop the load; the profile for id 1 is still read and can be
        ' edited.
        If uz_combo = "1" Then
            Wspolne_RALSAZA.blad("Uwaga ! Wybrano jako użytkownika Szefa. Nie jest zalecane modyfikowanie uprawnień dla tego użytkownika", Nothing, Nothing, Nothing)
        End If

        Dim sql_PraWyb As String

        ' ROW_NUMBER sorts negative ids before real users, then by surname and login; the fixed
        ' entries -1, -2, -4 and -5 get uz_sort 0, so they come first. Users with uz_status 0 are
        ' prefixed with dashes.
        sql_PraWyb = "SELECT uz_id, uz_sort, uz_login FROM (SELECT uz_id, ROW_NUMBER () OVER (ORDER BY CASE WHEN uz_id<0 THEN 0 ELSE 1 END, uz_nazwisko+uz_login) as uz_sort, '(Opiekun): '+CASE WHEN uz_status=0 THEN '---- '+uz_Nazwisko+' '+uz_imie ELSE uz_Nazwisko+' '+uz_imie END as uz_login FROM pd_uzytkownik " & vbCrLf
        sql_PraWyb &= "UNION SELECT -1 as uz_id,0, 'Kontrahenci bez opiekuna' as uz_login UNION SELECT -2 as uz_id,0, 'Dokumenty bez kontrahenta' as uz_login" & vbCrLf
        sql_PraWyb &= "UNION SELECT -4 as uz_id,0, 'Pokaż dokumenty RW/PW' as uz_login " & vbCrLf
        sql_PraWyb &= "UNION SELECT -5 as uz_id,0, 'Pokaż dokumenty MM' as uz_login " & vbCrLf
        sql_PraWyb &= ") as aa WHERE uz_id IN (SELECT pf_IdObiektu FROM dbo.ralsaza_OpiekunProfil WHERE pf_idUzytkownika=" & uz_combo & ") ORDER BY uz_sort"
        ' Here the IN result (entries already in the profile) goes to DtOpN and the NOT IN result
        ' to DtOpW. The Replace relies on "WHERE uz_id IN (" appearing once, in the outer clause
        ' only.
        res = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, True, DtOpN, sql_PraWyb, "Błąd ustawienia odczytu danych opiekuna.", Nothing, 1500, Nothing)
        res = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, res, DtOpW, sql_PraWyb.Replace("WHERE uz_id IN (", "WHERE uz_id NOT IN ("), "Błąd ustawienia odczytu danych opiekuna.", Nothing, 1500, Nothing)


        ' The fixed entries -3 and -7 sort at 0, ahead of everything, while -6 sorts at 100000,
        ' just before the features.
        sql_PraWyb = "SELECT uz_id, uz_sort, uz_login FROM (SELECT -3 as uz_id, 0 as uz_sort, 'Pokaż wszystkie WZ (bez względnu na uprawnienia do firmy)' as uz_login UNION SELECT -6 as uz_id, 100000 as uz_sort, 'Kontrahenci bez cechy' as uz_login " & vbCrLf
        sql_PraWyb &= "UNION SELECT -7 as uz_id, 0 as uz_sort, 'Pokaż wszystkie PZ (bez względnu na uprawnienia do firmy)' as uz_login "
        ' Customer features are stored as ckh_Id*-1 - 100, so ckh_Id 5 becomes -105. This keeps
        ' them below -100, apart from the fixed entries -3, -6 and -7 and from the positive user
        ' ids that share pf_IdObiektu in ralsaza_OpiekunProfil. Their uz_sort starts at 100001,
        ' after the fixed entries.
        sql_PraWyb &= "UNION SELECT ckh_Id*-1 - 100 as uz_id, ROW_NUMBER () OVER (ORDER BY ckh_Nazwa) +100000 as uz_sort, '(Cecha): '+ckh_Nazwa as uz_nazwa FROM dbo.sl_CechaKh " & vbCrLf
        sql_PraWyb &= ") as aa WHERE uz_id IN (SELECT pf_IdObiektu FROM dbo.ralsaza_OpiekunProfil WHERE pf_idUzytkownika=" & uz_combo & ") ORDER BY uz_sort"
        ' Unlike the caretaker pair, the IN result goes to DtChW and the NOT IN result to DtChN.
        ' The res from the previous call is passed on each time, and only the final value decides
        ' zapisane.
        res = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, res, DtChW, sql_PraWyb, "Błąd ustawienia odczytu danych cechy kontrahentów.", Nothing, 1500, Nothing)
        res = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, res, DtChN, sql_PraWyb.Replace("WHERE uz_id IN (", "WHERE uz_id NOT IN ("), "Błąd ustawienia odczytu danych cechy kontrahentów 2.", Nothing, 1500, Nothing)


        ' Groups keep their positive grt_Id and sort 1..n by name; the fixed entries -1 and -2
        ' sort at 100000 and 100001, after every group.
        sql_PraWyb = "SELECT uz_id, uz_sort, uz_login FROM (SELECT -1 as uz_id, 100000 as uz_sort, 'Towary bez grupy' as uz_login UNION SELECT -2 as uz_id, 100001 as uz_sort, 'Towary jednorazowe' as uz_login " & vbCrLf
        sql_PraWyb &= "UNION SELECT grt_Id as uz_id, ROW_NUMBER () OVER (ORDER BY grt_Nazwa) as uz_sort, '(Grupa): '+grt_Nazwa as uz_nazwa FROM dbo.sl_GrupaTw " & vbCrLf
        sql_PraWyb &= ") as aa WHERE uz_id IN (SELECT pf_IdObiektu FROM dbo.ralsaza_TowaryProfil WHERE pf_idUzytkownika=" & uz_combo & ") ORDER BY uz_sort"
        ' Assigned groups go to DtTwGrN and the rest to DtTwGrW.
        res = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, res, DtTwGrN, sql_PraWyb, "Błąd ustawienia odczytu danych cechy towarów.", Nothing, 1500, Nothing)
        res = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, res, DtTwGrW, sql_PraWyb.Replace("WHERE uz_id IN (", "WHERE uz_id NOT IN ("), "Błąd ustawienia odczytu danych cechy towarów 2.", Nothing, 1500, Nothing)


        sql_PraWyb = "SELECT uz_id, uz_sort, uz_login FROM (SELECT -6 as uz_id, 100000 as uz_sort, 'Towary bez cechy' as uz_login " & vbCrLf
        ' Product features use the same encoding, so ctw_Id 3 is stored as -103. That keeps them
        ' clear of group ids (positive) and of the fixed entries -1, -2 and -6 in
        ' ralsaza_TowaryProfil.
        sql_PraWyb &= "UNION SELECT ctw_Id*-1 - 100 as uz_id, ROW_NUMBER () OVER (ORDER BY ctw_Nazwa) +100000 as uz_sort, '(Cecha): '+ctw_Nazwa as uz_nazwa FROM dbo.sl_CechaTw " & vbCrLf
        sql_PraWyb &= ") as aa WHERE uz_id IN (SELECT pf_IdObiektu FROM dbo.ralsaza_TowaryProfil WHERE pf_idUzytkownika=" & uz_combo & ") ORDER BY uz_sort"
        ' Assigned product features go to DtTwChW and the rest to DtTwChN.
        res = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, res, DtTwChW, sql_PraWyb, "Błąd ustawienia odczytu danych cechy towarów.", Nothing, 1500, Nothing)
        res = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, res, DtTwChN, sql_PraWyb.Replace("WHERE uz_id IN (", "WHERE uz_id NOT IN ("), "Błąd ustawienia odczytu danych cechy towarów 2.", Nothing, 1500, Nothing)


        If res Then zapisane = True
    End Sub
    ''' <summary>
    ''' Moves rows, matched by the id in the first column, from the source grid's DataTable to the
    ''' destination's, either the selected rows or all of them. Both grids must be bound directly to
    ''' a DataTable.
    ''' </summary>
    Private Sub KopiujPozycjeGrid(ByVal DvDaneZ As DataGridView, ByVal DvDaneDo As DataGridView, ByVal bt As Button, ByVal Wszystkie As Boolean)
        Dim wybr() As Integer = {}
        ' Ids are collected first and rows removed afterwards, so removing rows never disturbs the
        ' grid rows being enumerated.
        If Not Wszystkie Then
            If DvDaneZ.SelectedRows.Count = 0 Then
                Wspolne_RALSAZA.TipShowUni(bt, Me.ToolTip1, "Nie zaznaczono żadnej pozycji", True, 1.5D)
                Exit Sub
            Else
                For Each rw As DataGridViewRow In DvDaneZ.SelectedRows
                    Dim ilewybr As Integer = wybr.Length
                    ' Grows the array by one slot per row: at length 0, ReDim Preserve wybr(0)
                    ' gives length 1 and the id goes into index 0.
                    ReDim Preserve wybr(ilewybr)
                    wybr(ilewybr) = CInt(rw.Cells(0).Value)
                Next
            End If
        Else
            For Each rw As DataGridViewRow In DvDaneZ.Rows
                Dim ilewybr As Integer = wybr.Length
                ReDim Preserve wybr(ilewybr)
                wybr(ilewybr) = CInt(rw.Cells(0).Value)
            Next
        End If

        Dim dtz As DataTable = DvDaneZ.DataSource
        Dim dtd As DataTable = DvDaneDo.DataSource
        ' Rows.Find needs a primary key; setting it throws if the first column holds duplicate
        ' ids, so ids must be unique within each table.
        dtz.PrimaryKey = New DataColumn() {dtz.Columns(0)}

        For Each iddo As Integer In wybr
            Dim rw As DataRow = dtz.Rows.Find(iddo)
            If rw IsNot Nothing Then
                dtd.ImportRow(rw)
                dtz.Rows.Remove(rw)
            End If
        Next
        ' The destination is rebuilt in uz_sort order: the sorted view is copied out, the table
        ' cleared and the rows reimported, so the fixed entries keep their place after a move.
        dtd.DefaultView.Sort = dtd.Columns("uz_sort").ColumnName
        Dim DtPosortowana As DataTable = dtd.DefaultView.ToTable()
        dtd.DefaultView.Sort = ""
        dtd.Clear()
        dtd.PrimaryKey = Nothing
        For Each rw As DataRow In DtPosortowana.Rows
            dtd.ImportRow(rw)
        Next
        DtPosortowana.Dispose()
        ' The key is removed again so later loads and imports into this table are not bound by it.
        dtz.PrimaryKey = Nothing
        zapisane = False
    End Sub

    ''' <summary>
    ''' Replaces the employee's day-limit row in one batch of DELETE then INSERT. An unchecked box
    ''' stores -1; for example, FSFZ checked with 30 stores 30, unchecked stores -1.
    ''' </summary>
    Private Function zapisz_profilDni(ByVal idUsr As Integer) As Boolean
        Dim profilSql As String = "DELETE FROM dbo.ralsaza_OpiekunDni WHERE pd_idUzytkownika=" & idUsr.ToString &
                            ";INSERT INTO dbo.ralsaza_OpiekunDni (pd_idUzytkownika, pd_DniSprzedZakup, pd_DniZamowienia, pd_DniMagazyn, pd_DniRozrachunki, pd_DniZestawienia) " &
                            "VALUES (" & idUsr.ToString & "," & If(ch_dni_FSFZ.Checked, num_dni_FSFZ.Value, -1) &
                            "," & If(ch_dni_ZKZD.Checked, num_dni_ZKZD.Value, -1) & "," & If(ch_dni_MAG.Checked, num_dni_MAG.Value, -1) &
                            "," & If(ch_dni_ROZ.Checked, num_dni_ROZ.Value, -1) & "," & If(ch_dni_ZST.Checked, num_dni_ZST.Value, -1) & ")"
        Return Wspolne_RALSAZA.sql_Exec(GTStruct.SqlConn, True, profilSql, "Błąd zapisu danych profilu DNI", Nothing, Nothing, 1500)
    End Function

    ''' <summary>
    ''' Replaces the employee's issuer row with 1 or 0 per checkbox; LoadOgraniczenieWyst reads
    ''' these back.
    ''' </summary>
    Private Function zapisz_profilWyst(ByVal idUsr As Integer) As Boolean
        Dim profilSql As String = "DELETE FROM dbo.ralsaza_DokWystawilProfil WHERE pw_idUzytkownika=" & idUsr.ToString &
                        ";INSERT INTO dbo.ralsaza_DokWystawilProfil (pw_idUzytkownika, pw_WystSprzedZakup, pw_WystZamowienia, pw_WystMagazyn, pw_WystRozrachunki, pw_WystZestawienia) " &
                        "VALUES (" & idUsr.ToString & "," & If(ch_wyst_FSFZ.Checked, "1", "0") &
                        "," & If(ch_wyst_ZKZD.Checked, "1", "0") & "," & If(ch_wyst_MAG.Checked, "1", "0") &
                        "," & If(ch_wyst_ROZ.Checked, "1", "0") & "," & If(ch_wyst_ZST.Checked, "1", "0") & ")"
        Return Wspolne_RALSAZA.sql_Exec(GTStruct.SqlConn, True, profilSql, "Błąd zapisu danych profilu WYSTAWIAJĄCEGO", Nothing, Nothing, 1500)
    End Function
    ''' <summary>
    ''' Replaces all rows of sTabela for the employee with the first-column ids of both tables,
    ''' inside one transaction on GTStruct.SqlConn, so either the whole new profile is written or
    ''' the old one stays.
    ''' </summary>
    Private Function zapisz_profil(ByVal idUsr As Integer, ByVal sTabela As String, ByVal DataTableGora As DataTable, ByVal DataTableDol As DataTable) As Boolean
        Dim res_zap_prof As Boolean = True
        Dim TransSQL As SqlTransaction = Nothing
        Dim sqlcmd As New SqlCommand
        Try
            ' BeginTransaction needs the shared connection open; if it fails, TransSQL stays
            ' Nothing and no rollback is attempted.
            TransSQL = GTStruct.SqlConn.BeginTransaction
            sqlcmd.Connection = GTStruct.SqlConn
            sqlcmd.CommandTimeout = 1300
            sqlcmd.Transaction = TransSQL
            sqlcmd.CommandType = CommandType.Text
            sqlcmd.CommandText = "DELETE FROM " & sTabela & " WHERE pf_IdUzytkownika=" & idUsr.ToString
            sqlcmd.ExecuteNonQuery()
            ' Rows from both tables are inserted in the same way, so the caller decides which pair
            ' holds the granted entries.
            For Each r As DataRow In DataTableGora.Rows
                sqlcmd.CommandText = "INSERT INTO " & sTabela & " (pf_idObiektu, pf_idUzytkownika) VALUES (" & r(0).ToString.Trim & "," & idUsr.ToString & ")"
                sqlcmd.ExecuteNonQuery()
            Next
            For Each r As DataRow In DataTableDol.Rows
                sqlcmd.CommandText = "INSERT INTO " & sTabela & " (pf_idObiektu, pf_idUzytkownika) VALUES (" & r(0).ToString.Trim & "," & idUsr.ToString & ")"
                sqlcmd.ExecuteNonQuery()
            Next
            TransSQL.Commit()
        Catch ex As Exception
            ' Any failed statement rolls back the delete as well, the error is reported and False
            ' is returned.
            If TransSQL IsNot Nothing Then TransSQL.Rollback()
            Wspolne_RALSAZA.blad("Błąd zapisu danych profilu.", ex, Nothing, Nothing)
            res_zap_prof = False
        End Try
        sqlcmd.Dispose()
        Return res_zap_prof
    End Function

    ''' <summary>
    ''' Binds all employees except the selected one to the grid, with an editable bit column that
    ''' starts False and a read-only name column. Returns Nothing, leaving the grid as it was, when
    ''' no employee is selected or the query fails.
    ''' </summary>
    Private Function load_prac_dt(ByVal x As Short, ByVal y As Short, ByVal txt As String, ByVal dane As DataGridView, ByVal PokazPodpowiedz As Boolean) As DataTable
        Dim dp_t As New DataTable
        Dim uz_combo As String
        If mgx_combo.SelectedIndex >= 0 Then
            uz_combo = pracownicy.Rows(mgx_combo.SelectedIndex).Item("uz_id").ToString.Trim
        Else
            ' PokazPodpowiedz controls only the hint; Nothing is returned either way when no employee
            ' is selected.
            If PokazPodpowiedz Then
                ToolTip1.Show(txt, Me, x, y, 1)
                ToolTip1.Show(txt, Me, x, y, 5000)
            End If
            Return Nothing
        End If
        Dim sql_Prac As String
        ' Employees with uz_status 0 are prefixed with "--- " so inactive accounts stand out in
        ' the list.
        sql_Prac = "SELECT uz_id, cast (0 as bit) as uz_check, CASE WHEN uz_status=0 THEN '--- '+uz_Nazwisko+' '+uz_Imie ELSE uz_Nazwisko+' '+uz_Imie END as uz_prc from pd_uzytkownik WHERE uz_id<>" & uz_combo & " ORDER BY uz_nazwisko+' '+uz_imie"
        Dim resPrac As Boolean = Wspolne_RALSAZA.sql_Select(GTStruct.SqlConn, True, dp_t, sql_Prac, "Błąd ustawienia odczytu danych pracownikow.", Nothing, 1500, Nothing)
        If resPrac = False Then Return Nothing
        dane.DataSource = dp_t
        dane.Columns(0).Visible = False
        dane.Columns(1).Visible = True
        dane.Columns(1).HeaderText = "Wybór"
        dane.Columns(1).Width = 60
        dane.Columns(1).ReadOnly = False
        dane.Columns(2).ReadOnly = True
        dane.Columns(2).HeaderText = "Nazwisko i imię"
        dane.Columns(2).Width = 235
        Return dp_t
    End Function
    ''' <summary>
    ''' Combines licence bits in Liczba_Stanowisk with configuration flags. An unlicensed feature
    ''' has its flag forced off and its label says an update is needed; a licensed feature that is
    ''' off in konf gets a "disabled in configuration" label. The function always returns True.
    ''' </summary>
    Private Function SprawdzLicencjeUstawienia(Optional trans As SqlTransaction = Nothing) As Boolean
        SprawdzLicencjeUstawienia = True
        Dim DtWart As New DataTable
        ' Bit 1 is tested only when the value is non-zero, so 0 takes this block to the
        ' configuration branch while the later blocks treat 0 as unlicensed. For example, 6 fails
        ' here, clearing VBool1 and VBool5; it passes bits 2 and 4 and fails bit 8.
        If Liczba_Stanowisk <> 0 AndAlso (Liczba_Stanowisk And 1) <> 1 Then
            lb_WylaczoneKhOpiekun.Visible = True
            lb_WylaczoneKhOpiekun.Text = "Funkcja niedostępna wykup aktualizację"
            If (konf.VBool1 OrElse konf.VBool5) Then konf.VBool1 = False : konf.VBool5 = False
        Else
            ' When licensed but VBool5 is off, VBool1 is cleared too, so it never stays on without
            ' VBool5.
            If konf.VBool5 = False Then
                konf.VBool1 = False
                lb_WylaczoneKhOpiekun.Visible = True
                lb_WylaczoneKhOpiekun.Text = "Funkcja wyłączona w konfiguracji"
            Else
                lb_WylaczoneKhOpiekun.Visible = False
            End If
        End If

        If (Liczba_Stanowisk And 2) = 0 Then
            lb_WylaczoneKhDni.Visible = True
            lb_WylaczoneKhDni.Text = "Funkcja niedostępna wykup aktualizację"
            If konf.VBool6 Then konf.VBool6 = False
        Else
            If konf.VBool6 = False Then
                lb_WylaczoneKhDni.Visible = True
                lb_WylaczoneKhDni.Text = "Funkcja wyłączona w konfiguracji"
            Else
                lb_WylaczoneKhDni.Visible = False
            End If
        End If
        If (Liczba_Stanowisk And 4) = 0 Then
            lb_WylaczoneTw.Visible = True
            lb_WylaczoneTw.Text = "Funkcja niedostępna wykup aktualizację"
            If konf.VBool4 Then konf.VBool4 = False
        Else
            If konf.VBool4 = False Then
                lb_WylaczoneTw.Visible = True
                lb_WylaczoneTw.Text = "Funkcja wyłączona w konfiguracji"
            Else
                lb_WylaczoneTw.Visible = False
            End If
        End If

        If (Liczba_Stanowisk And 8) = 0 Then
            lb_WylaczoneKhWyst.Text = "Funkcja niedostępna wykup aktualizację"
            lb_WylaczoneKhWyst.Visible = True
            If konf.VBool7 Then konf.VBool7 = False
        Else
            If konf.VBool7 = False Then
                lb_WylaczoneKhWyst.Visible = True
                lb_WylaczoneKhWyst.Text = "Funkcja wyłączona w konfiguracji"
            Else
                lb_WylaczoneKhWyst.Visible = False
            End If
        End If
        ' Tabs are enabled from the flags after licence enforcement, so an unlicensed feature's
        ' tab is always disabled.
        tb_tw.Enabled = konf.VBool4
        tb_kh.Enabled = konf.VBool5
        tb_dni.Enabled = konf.VBool6
        tb_wyst.Enabled = konf.VBool7

        ' Writes the possibly changed flags back to the configuration, within trans when one is
        ' passed.
        konf.WriteConfig(Nothing, trans)
        Return SprawdzLicencjeUstawienia
    End Function

    ''' <summary>
    ''' A section label turns green only when VBool2 is set together with at least one of the flags
    ''' for that section.
    ''' </summary>
    Private Sub ColorProfile()
        lb_dokum.ForeColor = IIf(konf.VBool2 AndAlso (konf.VBool5 OrElse konf.VBool6 OrElse konf.VBool7), Color.ForestGreen, Color.Black)
        lb_kontrah.ForeColor = IIf(konf.VBool2 AndAlso konf.VBool1, Color.ForestGreen, Color.Black)
        lb_towarow.ForeColor = IIf(konf.VBool2 AndAlso konf.VBool4, Color.ForestGreen, Color.Black)
    End Sub

    ''' <summary>
    ''' Enlarges the form to at least 80% of the working area of the screen at its location, then
    ''' centres it there.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim wsp As Rectangle = Screen.GetWorkingArea(Me.Location)
        ' Int truncates: a 1920x1040 area gives a minimum of 1536x832; a 1200x700 form grows to
        ' that, a larger one keeps its size.
        Dim minSzerokosc As Integer = Int(wsp.Width * 0.8)
        Dim minWysokosc As Integer = Int(wsp.Height * 0.8)

        Me.Size = New Size(If(Me.Size.Width < minSzerokosc, minSzerokosc, Me.Size.Width), If(Me.Size.Height < minWysokosc, minWysokosc, Me.Size.Height))
        ' Centred in the working area: a 1536x832 form in a 1920x1040 area at the origin is
        ' placed at (192, 104).
        Me.Location = New Point(wsp.X + Int((wsp.Width - Me.Size.Width) / 2), wsp.Y + Int((wsp.Height - Me.Size.Height) / 2))
    End Sub

End Class
