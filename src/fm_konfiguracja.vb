''' <summary>
''' Edits five restriction options held in Form1.konf. Load shows each stored flag only where bits
''' of Form1.Liczba_Stanowisk and Form1.GTStruct.GTWersja allow it, and records the stored values.
''' The CheckedChanged handlers keep the boxes consistent while the user edits, and bt_ok writes the
''' boxes back, saves with WriteConfig and compares against the load-time values. ReinstallProcedury
''' becomes True only when OK saves at least one value that differs from what Load saw, and stays
''' False on cancel.
''' </summary>
Public Class fm_konfiguracja
    Public ReinstallProcedury As Boolean = False
    ''' <summary>
    ''' Stored flag values as read in Load; bt_ok compares against these, not against what the
    ''' checkboxes first showed.
    ''' </summary>
    Public StartVB1, StartVB4, StartVB5, StartVB6, StartVB7 As Boolean


    Private Sub bt_ok_Click(sender As Object, e As EventArgs) Handles bt_ok.Click
        ' Writes the boxes as displayed, so a flag that Load forced off is saved as False. For
        ' example, VBool4 True with bit 4 of Liczba_Stanowisk clear saves False, which differs
        ' from StartVB4 and sets ReinstallProcedury.
        Form1.konf.VBool1 = ch_OgraniczKh.Checked
        Form1.konf.VBool4 = ch_OgraniczTw.Checked
        Form1.konf.VBool5 = ch_OgraniczKhDok.Checked
        Form1.konf.VBool6 = ch_OgraniczDokDni.Checked
        Form1.konf.VBool7 = ch_OgraniczDokWyst.Checked
        Form1.konf.WriteConfig(Nothing, Nothing)

        If (Form1.konf.VBool1 <> StartVB1) OrElse Form1.konf.VBool4 <> StartVB4 OrElse Form1.konf.VBool5 <> StartVB5 OrElse Form1.konf.VBool6 <> StartVB6 OrElse Form1.konf.VBool7 <> StartVB7 Then
            ReinstallProcedury = True
        End If
        Me.Close()
    End Sub

    Private Sub bt_anuluj_Click(sender As Object, e As EventArgs) Handles bt_anuluj.Click
        Me.Close()
    End Sub

    Private Sub fm_konfiguracja_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Bit 1 of Liczba_Stanowisk gates both customer options, and a value of 0 also allows
        ' them; ch_OgraniczKh additionally needs VBool5.
        ch_OgraniczKh.Checked = Form1.konf.VBool1 AndAlso Form1.konf.VBool5 AndAlso (Form1.Liczba_Stanowisk = 0 OrElse (Form1.Liczba_Stanowisk And 1) = 1)
        ' This is set after ch_OgraniczKh, so its CheckedChanged can then clear ch_OgraniczKh;
        ' the enabling is set here too, since an unchanged value raises no CheckedChanged.
        ch_OgraniczKhDok.Checked = Form1.konf.VBool5 AndAlso (Form1.Liczba_Stanowisk = 0 OrElse (Form1.Liczba_Stanowisk And 1) = 1)
        ch_OgraniczKh.Enabled = ch_OgraniczKhDok.Checked
        ' These three need GTWersja of at least 6900 plus their own bit (2, 8 and 4). Unlike bit
        ' 1, a Liczba_Stanowisk of 0 leaves them off.
        ch_OgraniczDokDni.Checked = (Form1.konf.VBool6 AndAlso (Form1.Liczba_Stanowisk And 2) = 2) And Form1.GTStruct.GTWersja >= 6900
        ch_OgraniczDokWyst.Checked = (Form1.konf.VBool7 AndAlso (Form1.Liczba_Stanowisk And 8) = 8) And Form1.GTStruct.GTWersja >= 6900
        ch_OgraniczTw.Checked = (Form1.konf.VBool4 AndAlso (Form1.Liczba_Stanowisk And 4) = 4) And Form1.GTStruct.GTWersja >= 6900
        ' Besides clearing, this disables the boxes the bits forbid, so the user cannot turn them
        ' on. For example, Liczba_Stanowisk = 6 disables both customer boxes and
        ' ch_OgraniczDokWyst but keeps ch_OgraniczDokDni and ch_OgraniczTw.
        If Form1.Liczba_Stanowisk <> 0 AndAlso (Form1.Liczba_Stanowisk And 1) <> 1 Then
            ch_OgraniczKh.Checked = False
            ch_OgraniczKh.Enabled = False
            ch_OgraniczKhDok.Checked = False
            ch_OgraniczKhDok.Enabled = False
        End If
        If (Form1.Liczba_Stanowisk And 2) = 0 Then
            ch_OgraniczDokDni.Checked = False
            ch_OgraniczDokDni.Enabled = False
        End If
        If (Form1.Liczba_Stanowisk And 4) = 0 Then
            ch_OgraniczTw.Checked = False
            ch_OgraniczTw.Enabled = False
        End If
        If (Form1.Liczba_Stanowisk And 8) = 0 Then
            ch_OgraniczDokWyst.Checked = False
            ch_OgraniczDokWyst.Enabled = False
        End If
        StartVB1 = Form1.konf.VBool1
        StartVB4 = Form1.konf.VBool4
        StartVB5 = Form1.konf.VBool5
        StartVB6 = Form1.konf.VBool6
        StartVB7 = Form1.konf.VBool7
    End Sub

    ''' <summary>
    ''' Runs for the assignments in Load as well as for clicks. Unchecking raises the event again
    ''' with Checked False, and that second run stops at the If.
    ''' </summary>
    Private Sub ch_OgraniczKh_CheckedChanged(sender As Object, e As EventArgs) Handles ch_OgraniczKh.CheckedChanged
        If Form1.GTStruct.GTWersja < 3900 AndAlso ch_OgraniczKh.Checked Then
            blad("Opcja dostępna dla Insert GT 1.39 i nowszych", Nothing, Nothing, Nothing)
            ch_OgraniczKh.Checked = False
        End If
    End Sub

    Private Sub ch_OgraniczTw_CheckedChanged(sender As Object, e As EventArgs) Handles ch_OgraniczTw.CheckedChanged
        If Form1.GTStruct.GTWersja < 6900 AndAlso ch_OgraniczTw.Checked Then
            blad("Opcja dostępna dla Insert GT 1.69 i nowszych", Nothing, Nothing, Nothing)
            ch_OgraniczTw.Checked = False
        End If
    End Sub

    Private Sub ch_OgraniczKhDok_CheckedChanged(sender As Object, e As EventArgs) Handles ch_OgraniczKhDok.CheckedChanged
        ' Keeps ch_OgraniczKh usable only while ch_OgraniczKhDok is checked, and clears it when
        ' ch_OgraniczKhDok is cleared.
        ch_OgraniczKh.Enabled = ch_OgraniczKhDok.Checked
        If Not ch_OgraniczKhDok.Checked Then ch_OgraniczKh.Checked = False
    End Sub

    Private Sub ch_OgraniczDokDni_CheckedChanged(sender As Object, e As EventArgs) Handles ch_OgraniczDokDni.CheckedChanged
        If Form1.GTStruct.GTWersja < 6900 AndAlso ch_OgraniczDokDni.Checked Then
            blad("Opcja dostępna dla Insert GT 1.69 i nowszych", Nothing, Nothing, Nothing)
            ch_OgraniczDokDni.Checked = False
        End If
    End Sub

    Private Sub ch_OgraniczDokWyst_CheckedChanged(sender As Object, e As EventArgs) Handles ch_OgraniczDokWyst.CheckedChanged
        If Form1.GTStruct.GTWersja < 6900 AndAlso ch_OgraniczDokWyst.Checked Then
            blad("Opcja dostępna dla Insert GT 1.69 i nowszych", Nothing, Nothing, Nothing)
            ch_OgraniczDokWyst.Checked = False
        End If
    End Sub
End Class
