''' <summary>
''' The employee picker of the copy buttons. The caller binds and formats dgvDanePrac. OK commits
''' the grid's edit; cancel or closing sets anuluj and clears every tick, so nothing is copied.
''' </summary>
Public Class WybierzPrac
    Inherits System.Windows.Forms.Form

    Public anuluj As Boolean = False
    Friend WithEvents dgvDanePrac As DataGridView
    Friend WithEvents bt_ok As Button
    Friend WithEvents bt_anuluj As Button
    Private PanelDol As Panel

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.dgvDanePrac = New DataGridView()
        Me.bt_ok = New Button()
        Me.bt_anuluj = New Button()
        Me.PanelDol = New Panel()
        Me.dgvDanePrac.Dock = DockStyle.Fill
        Me.dgvDanePrac.Name = "dgvDanePrac"
        Me.dgvDanePrac.AllowUserToAddRows = False
        Me.dgvDanePrac.AllowUserToDeleteRows = False
        Me.dgvDanePrac.RowHeadersVisible = False
        Me.bt_ok.Name = "bt_ok"
        Me.bt_ok.Text = "Kopiuj"
        Me.bt_ok.Location = New Point(150, 8)
        Me.bt_anuluj.Name = "bt_anuluj"
        Me.bt_anuluj.Text = "Anuluj"
        Me.bt_anuluj.Location = New Point(240, 8)
        Me.bt_anuluj.DialogResult = DialogResult.Cancel
        Me.PanelDol.Dock = DockStyle.Bottom
        Me.PanelDol.Height = 40
        Me.PanelDol.Controls.Add(Me.bt_ok)
        Me.PanelDol.Controls.Add(Me.bt_anuluj)
        Me.Controls.Add(Me.dgvDanePrac)
        Me.Controls.Add(Me.PanelDol)
        Me.CancelButton = Me.bt_anuluj
        Me.ClientSize = New Size(330, 420)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Kopiuj uprawnienia do pracowników"
    End Sub

    Private Sub bt_ok_Click(sender As Object, e As EventArgs) Handles bt_ok.Click
        dgvDanePrac.EndEdit()
        ' EndEdit alone can leave the tick as a pending row edit. EndCurrentEdit pushes it into
        ' the bound row, so the last change is kept.
        If dgvDanePrac.DataSource IsNot Nothing Then BindingContext(dgvDanePrac.DataSource).EndCurrentEdit()
        DialogResult = DialogResult.OK
    End Sub

    Private Sub WybierzPrac_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Setting DialogResult in bt_ok_Click closes the form as OK, so only Kopiuj skips this.
        ' Anuluj, Escape and the close box all pass.
        If DialogResult <> DialogResult.OK Then
            anuluj = True
            dgvDanePrac.CancelEdit()
            Dim dt As DataTable = TryCast(dgvDanePrac.DataSource, DataTable)
            If dt IsNot Nothing Then
                For Each r As DataRow In dt.Rows
                    ' Column 1 is taken as the tick column of the bound table.
                    r(1) = False
                Next
            End If
        End If
    End Sub
End Class
