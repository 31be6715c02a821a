<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class fm_konfiguracja
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fm_konfiguracja))
        Me.bt_anuluj = New System.Windows.Forms.Button()
        Me.bt_ok = New System.Windows.Forms.Button()
        Me.ch_OgraniczKh = New System.Windows.Forms.CheckBox()
        Me.tx_OgraniczKh = New System.Windows.Forms.TextBox()
        Me.tx_OgraniczTw = New System.Windows.Forms.TextBox()
        Me.ch_OgraniczTw = New System.Windows.Forms.CheckBox()
        Me.tx_OgraniczDokDni = New System.Windows.Forms.TextBox()
        Me.ch_OgraniczDokDni = New System.Windows.Forms.CheckBox()
        Me.tx_OgraniczDokWyst = New System.Windows.Forms.TextBox()
        Me.ch_OgraniczDokWyst = New System.Windows.Forms.CheckBox()
        Me.tx_OgraniczKhDok = New System.Windows.Forms.TextBox()
        Me.ch_OgraniczKhDok = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'bt_anuluj
        '
        Me.bt_anuluj.Image = My.Resources.Resources.Delete_16x16
        Me.bt_anuluj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_anuluj.Location = New System.Drawing.Point(667, 387)
        Me.bt_anuluj.Name = "bt_anuluj"
        Me.bt_anuluj.Size = New System.Drawing.Size(121, 30)
        Me.bt_anuluj.TabIndex = 25
        Me.bt_anuluj.Text = "&Anuluj"
        Me.bt_anuluj.UseVisualStyleBackColor = True
        '
        'bt_ok
        '
        Me.bt_ok.Image = My.Resources.Resources.Save_16x16
        Me.bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_ok.Location = New System.Drawing.Point(506, 387)
        Me.bt_ok.Name = "bt_ok"
        Me.bt_ok.Size = New System.Drawing.Size(121, 30)
        Me.bt_ok.TabIndex = 24
        Me.bt_ok.Text = "&Zapisz ustawienia"
        Me.bt_ok.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_ok.UseVisualStyleBackColor = True
        '
        'ch_OgraniczKh
        '
        Me.ch_OgraniczKh.AutoSize = True
        Me.ch_OgraniczKh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ch_OgraniczKh.Location = New System.Drawing.Point(60, 68)
        Me.ch_OgraniczKh.Name = "ch_OgraniczKh"
        Me.ch_OgraniczKh.Size = New System.Drawing.Size(359, 17)
        Me.ch_OgraniczKh.TabIndex = 26
        Me.ch_OgraniczKh.Text = "WŁĄCZ: Ogrniczenie widoczności kontrahentów na listach"
        Me.ch_OgraniczKh.UseVisualStyleBackColor = True
        '
        'tx_OgraniczKh
        '
        Me.tx_OgraniczKh.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tx_OgraniczKh.Location = New System.Drawing.Point(77, 86)
        Me.tx_OgraniczKh.Multiline = True
        Me.tx_OgraniczKh.Name = "tx_OgraniczKh"
        Me.tx_OgraniczKh.ReadOnly = True
        Me.tx_OgraniczKh.Size = New System.Drawing.Size(674, 103)
        Me.tx_OgraniczKh.TabIndex = 27
        Me.tx_OgraniczKh.Text = resources.GetString("tx_OgraniczKh.Text")
        '
        'tx_OgraniczTw
        '
        Me.tx_OgraniczTw.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tx_OgraniczTw.Location = New System.Drawing.Point(25, 327)
        Me.tx_OgraniczTw.Multiline = True
        Me.tx_OgraniczTw.Name = "tx_OgraniczTw"
        Me.tx_OgraniczTw.ReadOnly = True
        Me.tx_OgraniczTw.Size = New System.Drawing.Size(674, 15)
        Me.tx_OgraniczTw.TabIndex = 29
        Me.tx_OgraniczTw.Text = "Opcja powoduje ogranicznie widoczności towarów na podstawie przydzielonej grupy lu" &
    "b cechy"
        '
        'ch_OgraniczTw
        '
        Me.ch_OgraniczTw.AutoSize = True
        Me.ch_OgraniczTw.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ch_OgraniczTw.Location = New System.Drawing.Point(11, 304)
        Me.ch_OgraniczTw.Name = "ch_OgraniczTw"
        Me.ch_OgraniczTw.Size = New System.Drawing.Size(373, 17)
        Me.ch_OgraniczTw.TabIndex = 28
        Me.ch_OgraniczTw.Text = "WŁĄCZ: Ogrniczenie widoczności towarów na listach wyboru"
        Me.ch_OgraniczTw.UseVisualStyleBackColor = True
        '
        'tx_OgraniczDokDni
        '
        Me.tx_OgraniczDokDni.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tx_OgraniczDokDni.Location = New System.Drawing.Point(25, 223)
        Me.tx_OgraniczDokDni.Multiline = True
        Me.tx_OgraniczDokDni.Name = "tx_OgraniczDokDni"
        Me.tx_OgraniczDokDni.ReadOnly = True
        Me.tx_OgraniczDokDni.Size = New System.Drawing.Size(674, 15)
        Me.tx_OgraniczDokDni.TabIndex = 31
        Me.tx_OgraniczDokDni.Text = "Opcja powoduje ogranicznie widoczności dokumentów do określonej ilości dni wstecz." &
    " Dotyczy list dokumentów, informatora, części zestawień"
        '
        'ch_OgraniczDokDni
        '
        Me.ch_OgraniczDokDni.AutoSize = True
        Me.ch_OgraniczDokDni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ch_OgraniczDokDni.Location = New System.Drawing.Point(11, 200)
        Me.ch_OgraniczDokDni.Name = "ch_OgraniczDokDni"
        Me.ch_OgraniczDokDni.Size = New System.Drawing.Size(478, 17)
        Me.ch_OgraniczDokDni.TabIndex = 30
        Me.ch_OgraniczDokDni.Text = "WŁĄCZ: Ograniczenie widoczności dokumentów do określonej ilości dni wstecz"
        Me.ch_OgraniczDokDni.UseVisualStyleBackColor = True
        '
        'tx_OgraniczDokWyst
        '
        Me.tx_OgraniczDokWyst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tx_OgraniczDokWyst.Location = New System.Drawing.Point(25, 267)
        Me.tx_OgraniczDokWyst.Multiline = True
        Me.tx_OgraniczDokWyst.Name = "tx_OgraniczDokWyst"
        Me.tx_OgraniczDokWyst.ReadOnly = True
        Me.tx_OgraniczDokWyst.Size = New System.Drawing.Size(674, 30)
        Me.tx_OgraniczDokWyst.TabIndex = 33
        Me.tx_OgraniczDokWyst.Text = "Opcja powoduje ogranicznie widoczności dokumentów do dokumentów wystawionych prze" &
    "z samego siebie. Dotyczy list dokumentów, informatora, część zestawień"
        '
        'ch_OgraniczDokWyst
        '
        Me.ch_OgraniczDokWyst.AutoSize = True
        Me.ch_OgraniczDokWyst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ch_OgraniczDokWyst.Location = New System.Drawing.Point(11, 244)
        Me.ch_OgraniczDokWyst.Name = "ch_OgraniczDokWyst"
        Me.ch_OgraniczDokWyst.Size = New System.Drawing.Size(560, 17)
        Me.ch_OgraniczDokWyst.TabIndex = 32
        Me.ch_OgraniczDokWyst.Text = "WŁĄCZ: Ogrniczenie widoczność dokumentów TYLKO do wystawionych przez samego SIEBIE" &
    ""
        Me.ch_OgraniczDokWyst.UseVisualStyleBackColor = True
        '
        'tx_OgraniczKhDok
        '
        Me.tx_OgraniczKhDok.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tx_OgraniczKhDok.Location = New System.Drawing.Point(26, 35)
        Me.tx_OgraniczKhDok.Multiline = True
        Me.tx_OgraniczKhDok.Name = "tx_OgraniczKhDok"
        Me.tx_OgraniczKhDok.ReadOnly = True
        Me.tx_OgraniczKhDok.Size = New System.Drawing.Size(674, 30)
        Me.tx_OgraniczKhDok.TabIndex = 35
        Me.tx_OgraniczKhDok.Text = resources.GetString("tx_OgraniczKhDok.Text")
        '
        'ch_OgraniczKhDok
        '
        Me.ch_OgraniczKhDok.AutoSize = True
        Me.ch_OgraniczKhDok.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ch_OgraniczKhDok.Location = New System.Drawing.Point(12, 12)
        Me.ch_OgraniczKhDok.Name = "ch_OgraniczKhDok"
        Me.ch_OgraniczKhDok.Size = New System.Drawing.Size(475, 17)
        Me.ch_OgraniczKhDok.TabIndex = 34
        Me.ch_OgraniczKhDok.Text = "WŁĄCZ: Ogrniczenie widoczności dokumentów wg uprawnień do kontrahentów"
        Me.ch_OgraniczKhDok.UseVisualStyleBackColor = True
        '
        'fm_konfiguracja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(809, 441)
        Me.Controls.Add(Me.tx_OgraniczKhDok)
        Me.Controls.Add(Me.ch_OgraniczKhDok)
        Me.Controls.Add(Me.tx_OgraniczDokWyst)
        Me.Controls.Add(Me.ch_OgraniczDokWyst)
        Me.Controls.Add(Me.tx_OgraniczDokDni)
        Me.Controls.Add(Me.ch_OgraniczDokDni)
        Me.Controls.Add(Me.tx_OgraniczTw)
        Me.Controls.Add(Me.ch_OgraniczTw)
        Me.Controls.Add(Me.tx_OgraniczKh)
        Me.Controls.Add(Me.ch_OgraniczKh)
        Me.Controls.Add(Me.bt_anuluj)
        Me.Controls.Add(Me.bt_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "fm_konfiguracja"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Konfiguracja programu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bt_anuluj As Button
    Friend WithEvents bt_ok As Button
    Friend WithEvents ch_OgraniczKh As CheckBox
    Friend WithEvents tx_OgraniczKh As TextBox
    Friend WithEvents tx_OgraniczTw As TextBox
    Friend WithEvents ch_OgraniczTw As CheckBox
    Friend WithEvents tx_OgraniczDokDni As TextBox
    Friend WithEvents ch_OgraniczDokDni As CheckBox
    Friend WithEvents tx_OgraniczDokWyst As TextBox
    Friend WithEvents ch_OgraniczDokWyst As CheckBox
    Friend WithEvents tx_OgraniczKhDok As TextBox
    Friend WithEvents ch_OgraniczKhDok As CheckBox
End Class
