Imports System.Data.SqlClient

Partial Public Class Form1

    ''' <summary>
    ''' Prepares the main window after the start checks and loads the employees. False stops the
    ''' start.
    ''' </summary>
    Private Function init_form() As Boolean
        Me.Text = Reg_Proj & " " & Reg_Proj_Wersja & " - " & GTStruct.GTNazwaPodmiotu
        lb_Status.Text = "Zalogowano: " & GTStruct.GTUserNazwiskoImie
        Return load_dane()
    End Function

    ''' <summary>
    ''' Restricts GT's customer lists to the customers that the stored profile lets each GT user
    ''' see. GT keeps the list filter in its database, one copy for each GT user. Usun removes the
    ''' filter (UsunKopie its copies too), Zainstaluj installs it and its copies; all run in trans.
    ''' </summary>
    Private Function BlokadaKontrahentowFiltr(ByVal Usun As Boolean, ByVal Zainstaluj As Boolean, ByVal trans As SqlTransaction, ByVal UsunKopie As Boolean) As Boolean
        Dim ok As Boolean = True
        If Usun Then
            ok = sql_Exec(GTStruct.SqlConn, ok, SQLSkryptyTabeleStale.CzytajSkrpytSQL("USUN_FILTR_KH"), "Błąd usuwania filtra kontrahentów", trans)
            If UsunKopie Then
                ok = sql_Exec(GTStruct.SqlConn, ok, SQLSkryptyTabeleStale.CzytajSkrpytSQL("USUN_FILTR_KH_KOPIE"), "Błąd usuwania kopii filtra kontrahentów", trans)
            End If
        End If
        If Zainstaluj Then
            ok = sql_Exec(GTStruct.SqlConn, ok, SQLSkryptyTabeleStale.CzytajSkrpytSQL("DODAJ_FILTR_KH"), "Błąd instalacji filtra kontrahentów", trans)
        End If
        Return ok
    End Function

    Private Sub OProgramieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OProgramieToolStripMenuItem.Click
        MsgBox(Reg_Proj & NewLine(1) & "Wersja: " & Reg_Proj_Wersja & NewLine(1) & "Obsługiwane wersje: " & Reg_Proj_ObslugiwaneWersje & NewLine(2) &
               "Licencja: " & licNazwa, MsgBoxStyle.Information, "O programie")
    End Sub
End Class
