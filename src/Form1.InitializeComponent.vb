Partial Public Class Form1

#Region "Designer"
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bt_KhOpUsun = New System.Windows.Forms.Button()
        Me.bt_KhOpDodaj = New System.Windows.Forms.Button()
        Me.bt_KhOpA_Usun = New System.Windows.Forms.Button()
        Me.bt_KhOpA_Dodaj = New System.Windows.Forms.Button()
        Me.bt_KhChUsun = New System.Windows.Forms.Button()
        Me.bt_KhChDodaj = New System.Windows.Forms.Button()
        Me.bt_KhChA_Usun = New System.Windows.Forms.Button()
        Me.bt_KhChA_Dodaj = New System.Windows.Forms.Button()
        Me.bt_TwGr_Usun = New System.Windows.Forms.Button()
        Me.bt_TwGr_Dodaj = New System.Windows.Forms.Button()
        Me.bt_TwGrA_Usun = New System.Windows.Forms.Button()
        Me.bt_TwGrA_Dodaj = New System.Windows.Forms.Button()
        Me.bt_TwChUsun = New System.Windows.Forms.Button()
        Me.bt_TwChDodaj = New System.Windows.Forms.Button()
        Me.bt_TwChA_Usun = New System.Windows.Forms.Button()
        Me.bt_TwChA_Dodaj = New System.Windows.Forms.Button()
        Me.SS1 = New System.Windows.Forms.StatusStrip()
        Me.lb_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pg1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.PlikToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZainstalujProceduryProgramuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OdinstalujProceduryProfilowaniaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.KonfiguracjaPrgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.WyjścieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PomocToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SprawdzCzyNowaWersjaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.InstrukcjaObsługiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.OProgramieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mgx_combo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lb_demo = New System.Windows.Forms.Label()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.lb_towarow = New System.Windows.Forms.Label()
        Me.lb_slash2 = New System.Windows.Forms.Label()
        Me.lb_kontrah = New System.Windows.Forms.Label()
        Me.lb_slash = New System.Windows.Forms.Label()
        Me.lb_dokum = New System.Windows.Forms.Label()
        Me.bt_end = New System.Windows.Forms.Button()
        Me.bt_ZapiszUstawienia = New System.Windows.Forms.Button()
        Me.lb_abonemant = New System.Windows.Forms.Label()
        Me.pic_NowaWersja = New System.Windows.Forms.PictureBox()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.PanelData = New System.Windows.Forms.Panel()
        Me.tbc = New System.Windows.Forms.TabControl()
        Me.tb_kh = New System.Windows.Forms.TabPage()
        Me.PalnelFill = New System.Windows.Forms.SplitContainer()
        Me.PanelTopLR = New System.Windows.Forms.SplitContainer()
        Me.lb_WylaczoneKhOpiekun = New System.Windows.Forms.Label()
        Me.DaneOpN = New System.Windows.Forms.DataGridView()
        Me.bt_KhKopiuj = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DaneOpW = New System.Windows.Forms.DataGridView()
        Me.PanelBottmLR = New System.Windows.Forms.SplitContainer()
        Me.DaneChN = New System.Windows.Forms.DataGridView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DaneChW = New System.Windows.Forms.DataGridView()
        Me.tb_dni = New System.Windows.Forms.TabPage()
        Me.bt_dni_kopiujPRC = New System.Windows.Forms.Button()
        Me.num_dni_ZST = New System.Windows.Forms.NumericUpDown()
        Me.ch_dni_ZST = New System.Windows.Forms.CheckBox()
        Me.lb_WylaczoneKhDni = New System.Windows.Forms.Label()
        Me.num_dni_ROZ = New System.Windows.Forms.NumericUpDown()
        Me.ch_dni_ROZ = New System.Windows.Forms.CheckBox()
        Me.num_dni_MAG = New System.Windows.Forms.NumericUpDown()
        Me.ch_dni_MAG = New System.Windows.Forms.CheckBox()
        Me.num_dni_ZKZD = New System.Windows.Forms.NumericUpDown()
        Me.ch_dni_ZKZD = New System.Windows.Forms.CheckBox()
        Me.num_dni_FSFZ = New System.Windows.Forms.NumericUpDown()
        Me.ch_dni_FSFZ = New System.Windows.Forms.CheckBox()
        Me.lb_info_dni = New System.Windows.Forms.Label()
        Me.tb_wyst = New System.Windows.Forms.TabPage()
        Me.bt_wyst_kopiujPRC = New System.Windows.Forms.Button()
        Me.ch_wyst_ZST = New System.Windows.Forms.CheckBox()
        Me.lb_WylaczoneKhWyst = New System.Windows.Forms.Label()
        Me.ch_wyst_ROZ = New System.Windows.Forms.CheckBox()
        Me.ch_wyst_MAG = New System.Windows.Forms.CheckBox()
        Me.ch_wyst_ZKZD = New System.Windows.Forms.CheckBox()
        Me.ch_wyst_FSFZ = New System.Windows.Forms.CheckBox()
        Me.lb_info_wyst = New System.Windows.Forms.Label()
        Me.tb_tw = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.lb_WylaczoneTw = New System.Windows.Forms.Label()
        Me.DaneTwGrN = New System.Windows.Forms.DataGridView()
        Me.bt_TwKopiuj = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DaneTwGrW = New System.Windows.Forms.DataGridView()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.DaneTwChN = New System.Windows.Forms.DataGridView()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DaneTwChW = New System.Windows.Forms.DataGridView()
        Me.SS1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.pic_NowaWersja, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDown.SuspendLayout()
        Me.PanelData.SuspendLayout()
        Me.tbc.SuspendLayout()
        Me.tb_kh.SuspendLayout()
        CType(Me.PalnelFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PalnelFill.Panel1.SuspendLayout()
        Me.PalnelFill.Panel2.SuspendLayout()
        Me.PalnelFill.SuspendLayout()
        CType(Me.PanelTopLR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTopLR.Panel1.SuspendLayout()
        Me.PanelTopLR.Panel2.SuspendLayout()
        Me.PanelTopLR.SuspendLayout()
        CType(Me.DaneOpN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DaneOpW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelBottmLR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBottmLR.Panel1.SuspendLayout()
        Me.PanelBottmLR.Panel2.SuspendLayout()
        Me.PanelBottmLR.SuspendLayout()
        CType(Me.DaneChN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DaneChW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_dni.SuspendLayout()
        CType(Me.num_dni_ZST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_dni_ROZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_dni_MAG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_dni_ZKZD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_dni_FSFZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_wyst.SuspendLayout()
        Me.tb_tw.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.DaneTwGrN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DaneTwGrW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.DaneTwChN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DaneTwChW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'bt_KhOpUsun
        '
        Me.bt_KhOpUsun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_KhOpUsun.Location = New System.Drawing.Point(591, 29)
        Me.bt_KhOpUsun.Name = "bt_KhOpUsun"
        Me.bt_KhOpUsun.Size = New System.Drawing.Size(43, 25)
        Me.bt_KhOpUsun.TabIndex = 2
        Me.bt_KhOpUsun.Text = "<--"
        Me.ToolTip1.SetToolTip(Me.bt_KhOpUsun, "Przenieś wybrany")
        Me.bt_KhOpUsun.UseVisualStyleBackColor = True
        '
        'bt_KhOpDodaj
        '
        Me.bt_KhOpDodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_KhOpDodaj.Location = New System.Drawing.Point(591, 60)
        Me.bt_KhOpDodaj.Name = "bt_KhOpDodaj"
        Me.bt_KhOpDodaj.Size = New System.Drawing.Size(43, 25)
        Me.bt_KhOpDodaj.TabIndex = 3
        Me.bt_KhOpDodaj.Text = "-->"
        Me.ToolTip1.SetToolTip(Me.bt_KhOpDodaj, "Przenieś wybrany")
        Me.bt_KhOpDodaj.UseVisualStyleBackColor = True
        '
        'bt_KhOpA_Usun
        '
        Me.bt_KhOpA_Usun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_KhOpA_Usun.Location = New System.Drawing.Point(591, 103)
        Me.bt_KhOpA_Usun.Name = "bt_KhOpA_Usun"
        Me.bt_KhOpA_Usun.Size = New System.Drawing.Size(43, 25)
        Me.bt_KhOpA_Usun.TabIndex = 4
        Me.bt_KhOpA_Usun.Text = "<<<"
        Me.ToolTip1.SetToolTip(Me.bt_KhOpA_Usun, "Przenieś wszystkie")
        Me.bt_KhOpA_Usun.UseVisualStyleBackColor = True
        '
        'bt_KhOpA_Dodaj
        '
        Me.bt_KhOpA_Dodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_KhOpA_Dodaj.Location = New System.Drawing.Point(591, 134)
        Me.bt_KhOpA_Dodaj.Name = "bt_KhOpA_Dodaj"
        Me.bt_KhOpA_Dodaj.Size = New System.Drawing.Size(43, 25)
        Me.bt_KhOpA_Dodaj.TabIndex = 5
        Me.bt_KhOpA_Dodaj.Text = ">>>"
        Me.ToolTip1.SetToolTip(Me.bt_KhOpA_Dodaj, "Przenieś wszystkie")
        Me.bt_KhOpA_Dodaj.UseVisualStyleBackColor = True
        '
        'bt_KhChUsun
        '
        Me.bt_KhChUsun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_KhChUsun.Location = New System.Drawing.Point(591, 52)
        Me.bt_KhChUsun.Name = "bt_KhChUsun"
        Me.bt_KhChUsun.Size = New System.Drawing.Size(43, 25)
        Me.bt_KhChUsun.TabIndex = 2
        Me.bt_KhChUsun.Text = "<--"
        Me.ToolTip1.SetToolTip(Me.bt_KhChUsun, "Przenieś wybrany")
        Me.bt_KhChUsun.UseVisualStyleBackColor = True
        '
        'bt_KhChDodaj
        '
        Me.bt_KhChDodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_KhChDodaj.Location = New System.Drawing.Point(591, 83)
        Me.bt_KhChDodaj.Name = "bt_KhChDodaj"
        Me.bt_KhChDodaj.Size = New System.Drawing.Size(43, 25)
        Me.bt_KhChDodaj.TabIndex = 3
        Me.bt_KhChDodaj.Text = "-->"
        Me.ToolTip1.SetToolTip(Me.bt_KhChDodaj, "Przenieś wybrany")
        Me.bt_KhChDodaj.UseVisualStyleBackColor = True
        '
        'bt_KhChA_Usun
        '
        Me.bt_KhChA_Usun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_KhChA_Usun.Location = New System.Drawing.Point(591, 135)
        Me.bt_KhChA_Usun.Name = "bt_KhChA_Usun"
        Me.bt_KhChA_Usun.Size = New System.Drawing.Size(43, 25)
        Me.bt_KhChA_Usun.TabIndex = 4
        Me.bt_KhChA_Usun.Text = "<<<"
        Me.ToolTip1.SetToolTip(Me.bt_KhChA_Usun, "Przenieś wszystkie")
        Me.bt_KhChA_Usun.UseVisualStyleBackColor = True
        '
        'bt_KhChA_Dodaj
        '
        Me.bt_KhChA_Dodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_KhChA_Dodaj.Location = New System.Drawing.Point(591, 166)
        Me.bt_KhChA_Dodaj.Name = "bt_KhChA_Dodaj"
        Me.bt_KhChA_Dodaj.Size = New System.Drawing.Size(43, 25)
        Me.bt_KhChA_Dodaj.TabIndex = 5
        Me.bt_KhChA_Dodaj.Text = ">>>"
        Me.ToolTip1.SetToolTip(Me.bt_KhChA_Dodaj, "Przenieś wszystkie")
        Me.bt_KhChA_Dodaj.UseVisualStyleBackColor = True
        '
        'bt_TwGr_Usun
        '
        Me.bt_TwGr_Usun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_TwGr_Usun.Location = New System.Drawing.Point(594, 29)
        Me.bt_TwGr_Usun.Name = "bt_TwGr_Usun"
        Me.bt_TwGr_Usun.Size = New System.Drawing.Size(43, 25)
        Me.bt_TwGr_Usun.TabIndex = 2
        Me.bt_TwGr_Usun.Text = "<--"
        Me.ToolTip1.SetToolTip(Me.bt_TwGr_Usun, "Przenieś wybrany")
        Me.bt_TwGr_Usun.UseVisualStyleBackColor = True
        '
        'bt_TwGr_Dodaj
        '
        Me.bt_TwGr_Dodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_TwGr_Dodaj.Location = New System.Drawing.Point(594, 60)
        Me.bt_TwGr_Dodaj.Name = "bt_TwGr_Dodaj"
        Me.bt_TwGr_Dodaj.Size = New System.Drawing.Size(43, 25)
        Me.bt_TwGr_Dodaj.TabIndex = 3
        Me.bt_TwGr_Dodaj.Text = "-->"
        Me.ToolTip1.SetToolTip(Me.bt_TwGr_Dodaj, "Przenieś wybrany")
        Me.bt_TwGr_Dodaj.UseVisualStyleBackColor = True
        '
        'bt_TwGrA_Usun
        '
        Me.bt_TwGrA_Usun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_TwGrA_Usun.Location = New System.Drawing.Point(594, 103)
        Me.bt_TwGrA_Usun.Name = "bt_TwGrA_Usun"
        Me.bt_TwGrA_Usun.Size = New System.Drawing.Size(43, 25)
        Me.bt_TwGrA_Usun.TabIndex = 4
        Me.bt_TwGrA_Usun.Text = "<<<"
        Me.ToolTip1.SetToolTip(Me.bt_TwGrA_Usun, "Przenieś wszystkie")
        Me.bt_TwGrA_Usun.UseVisualStyleBackColor = True
        '
        'bt_TwGrA_Dodaj
        '
        Me.bt_TwGrA_Dodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_TwGrA_Dodaj.Location = New System.Drawing.Point(594, 134)
        Me.bt_TwGrA_Dodaj.Name = "bt_TwGrA_Dodaj"
        Me.bt_TwGrA_Dodaj.Size = New System.Drawing.Size(43, 25)
        Me.bt_TwGrA_Dodaj.TabIndex = 5
        Me.bt_TwGrA_Dodaj.Text = ">>>"
        Me.ToolTip1.SetToolTip(Me.bt_TwGrA_Dodaj, "Przenieś wszystkie")
        Me.bt_TwGrA_Dodaj.UseVisualStyleBackColor = True
        '
        'bt_TwChUsun
        '
        Me.bt_TwChUsun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_TwChUsun.Location = New System.Drawing.Point(594, 52)
        Me.bt_TwChUsun.Name = "bt_TwChUsun"
        Me.bt_TwChUsun.Size = New System.Drawing.Size(43, 25)
        Me.bt_TwChUsun.TabIndex = 2
        Me.bt_TwChUsun.Text = "<--"
        Me.ToolTip1.SetToolTip(Me.bt_TwChUsun, "Przenieś wybrany")
        Me.bt_TwChUsun.UseVisualStyleBackColor = True
        '
        'bt_TwChDodaj
        '
        Me.bt_TwChDodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_TwChDodaj.Location = New System.Drawing.Point(594, 83)
        Me.bt_TwChDodaj.Name = "bt_TwChDodaj"
        Me.bt_TwChDodaj.Size = New System.Drawing.Size(43, 25)
        Me.bt_TwChDodaj.TabIndex = 3
        Me.bt_TwChDodaj.Text = "-->"
        Me.ToolTip1.SetToolTip(Me.bt_TwChDodaj, "Przenieś wybrany")
        Me.bt_TwChDodaj.UseVisualStyleBackColor = True
        '
        'bt_TwChA_Usun
        '
        Me.bt_TwChA_Usun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_TwChA_Usun.Location = New System.Drawing.Point(594, 135)
        Me.bt_TwChA_Usun.Name = "bt_TwChA_Usun"
        Me.bt_TwChA_Usun.Size = New System.Drawing.Size(43, 25)
        Me.bt_TwChA_Usun.TabIndex = 4
        Me.bt_TwChA_Usun.Text = "<<<"
        Me.ToolTip1.SetToolTip(Me.bt_TwChA_Usun, "Przenieś wszystkie")
        Me.bt_TwChA_Usun.UseVisualStyleBackColor = True
        '
        'bt_TwChA_Dodaj
        '
        Me.bt_TwChA_Dodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_TwChA_Dodaj.Location = New System.Drawing.Point(594, 166)
        Me.bt_TwChA_Dodaj.Name = "bt_TwChA_Dodaj"
        Me.bt_TwChA_Dodaj.Size = New System.Drawing.Size(43, 25)
        Me.bt_TwChA_Dodaj.TabIndex = 5
        Me.bt_TwChA_Dodaj.Text = ">>>"
        Me.ToolTip1.SetToolTip(Me.bt_TwChA_Dodaj, "Przenieś wszystkie")
        Me.bt_TwChA_Dodaj.UseVisualStyleBackColor = True
        '
        'SS1
        '
        Me.SS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lb_Status, Me.pg1})
        Me.SS1.Location = New System.Drawing.Point(0, 699)
        Me.SS1.Name = "SS1"
        Me.SS1.Size = New System.Drawing.Size(1208, 22)
        Me.SS1.TabIndex = 3
        Me.SS1.Text = "StatusStrip1"
        '
        'lb_Status
        '
        Me.lb_Status.Name = "lb_Status"
        Me.lb_Status.Size = New System.Drawing.Size(64, 17)
        Me.lb_Status.Text = "Zaloguj się"
        '
        'pg1
        '
        Me.pg1.Name = "pg1"
        Me.pg1.Size = New System.Drawing.Size(100, 16)
        Me.pg1.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlikToolStripMenuItem, Me.PomocToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1208, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'PlikToolStripMenuItem
        '
        Me.PlikToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZainstalujProceduryProgramuToolStripMenuItem, Me.OdinstalujProceduryProfilowaniaToolStripMenuItem, Me.ToolStripSeparator4, Me.KonfiguracjaPrgToolStripMenuItem, Me.ToolStripSeparator1, Me.KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem, Me.ToolStripSeparator2, Me.WyjścieToolStripMenuItem})
        Me.PlikToolStripMenuItem.Name = "PlikToolStripMenuItem"
        Me.PlikToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.PlikToolStripMenuItem.Text = "&Program"
        '
        'ZainstalujProceduryProgramuToolStripMenuItem
        '
        Me.ZainstalujProceduryProgramuToolStripMenuItem.Name = "ZainstalujProceduryProgramuToolStripMenuItem"
        Me.ZainstalujProceduryProgramuToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ZainstalujProceduryProgramuToolStripMenuItem.Text = "&Zainstaluj procedury profilowania"
        '
        'OdinstalujProceduryProfilowaniaToolStripMenuItem
        '
        Me.OdinstalujProceduryProfilowaniaToolStripMenuItem.Name = "OdinstalujProceduryProfilowaniaToolStripMenuItem"
        Me.OdinstalujProceduryProfilowaniaToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.OdinstalujProceduryProfilowaniaToolStripMenuItem.Text = "&Odinstaluj procedury profilowania"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(274, 6)
        '
        'KonfiguracjaPrgToolStripMenuItem
        '
        Me.KonfiguracjaPrgToolStripMenuItem.Name = "KonfiguracjaPrgToolStripMenuItem"
        Me.KonfiguracjaPrgToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.KonfiguracjaPrgToolStripMenuItem.Text = "Konfiguracja &Programu"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(274, 6)
        '
        'KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem
        '
        Me.KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem.Name = "KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem"
        Me.KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.KonfiguracjaPołaczeniaZBazaDanychToolStripMenuItem.Text = "&Konfiguracja połączenia z bazą danych"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(274, 6)
        '
        'WyjścieToolStripMenuItem
        '
        Me.WyjścieToolStripMenuItem.Name = "WyjścieToolStripMenuItem"
        Me.WyjścieToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.WyjścieToolStripMenuItem.Text = "&Wyjście"
        '
        'PomocToolStripMenuItem
        '
        Me.PomocToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SprawdzCzyNowaWersjaToolStripMenuItem, Me.ToolStripSeparator3, Me.InstrukcjaObsługiToolStripMenuItem, Me.ToolStripSeparator5, Me.OProgramieToolStripMenuItem})
        Me.PomocToolStripMenuItem.Name = "PomocToolStripMenuItem"
        Me.PomocToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.PomocToolStripMenuItem.Text = "P&omoc"
        '
        'SprawdzCzyNowaWersjaToolStripMenuItem
        '
        Me.SprawdzCzyNowaWersjaToolStripMenuItem.Name = "SprawdzCzyNowaWersjaToolStripMenuItem"
        Me.SprawdzCzyNowaWersjaToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.SprawdzCzyNowaWersjaToolStripMenuItem.Text = "&Sprawdz czy jest nowa wersja programu"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(280, 6)
        '
        'InstrukcjaObsługiToolStripMenuItem
        '
        Me.InstrukcjaObsługiToolStripMenuItem.Name = "InstrukcjaObsługiToolStripMenuItem"
        Me.InstrukcjaObsługiToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.InstrukcjaObsługiToolStripMenuItem.Text = "Instrukcja Obsługi"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(280, 6)
        '
        'OProgramieToolStripMenuItem
        '
        Me.OProgramieToolStripMenuItem.Name = "OProgramieToolStripMenuItem"
        Me.OProgramieToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.OProgramieToolStripMenuItem.Text = "&O Programie"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(813, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Pracownik: "
        '
        'mgx_combo
        '
        Me.mgx_combo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mgx_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mgx_combo.FormattingEnabled = True
        Me.mgx_combo.Location = New System.Drawing.Point(900, 19)
        Me.mgx_combo.Name = "mgx_combo"
        Me.mgx_combo.Size = New System.Drawing.Size(291, 21)
        Me.mgx_combo.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(245, 24)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Profilowanie widoczności"
        '
        'lb_demo
        '
        Me.lb_demo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_demo.AutoSize = True
        Me.lb_demo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_demo.ForeColor = System.Drawing.Color.Red
        Me.lb_demo.Location = New System.Drawing.Point(-607, 9)
        Me.lb_demo.Name = "lb_demo"
        Me.lb_demo.Size = New System.Drawing.Size(161, 24)
        Me.lb_demo.TabIndex = 7
        Me.lb_demo.Text = "WERSJA DEMO"
        Me.lb_demo.Visible = False
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
        Me.PanelTop.Controls.Add(Me.lb_towarow)
        Me.PanelTop.Controls.Add(Me.lb_slash2)
        Me.PanelTop.Controls.Add(Me.lb_kontrah)
        Me.PanelTop.Controls.Add(Me.lb_slash)
        Me.PanelTop.Controls.Add(Me.lb_dokum)
        Me.PanelTop.Controls.Add(Me.Label4)
        Me.PanelTop.Controls.Add(Me.mgx_combo)
        Me.PanelTop.Controls.Add(Me.Label1)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 24)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(1208, 55)
        Me.PanelTop.TabIndex = 0
        '
        'lb_towarow
        '
        Me.lb_towarow.AutoSize = True
        Me.lb_towarow.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_towarow.Location = New System.Drawing.Point(537, 14)
        Me.lb_towarow.Name = "lb_towarow"
        Me.lb_towarow.Size = New System.Drawing.Size(87, 24)
        Me.lb_towarow.TabIndex = 7
        Me.lb_towarow.Text = "towarów"
        '
        'lb_slash2
        '
        Me.lb_slash2.AutoSize = True
        Me.lb_slash2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_slash2.Location = New System.Drawing.Point(520, 14)
        Me.lb_slash2.Name = "lb_slash2"
        Me.lb_slash2.Size = New System.Drawing.Size(16, 24)
        Me.lb_slash2.TabIndex = 6
        Me.lb_slash2.Text = "/"
        '
        'lb_kontrah
        '
        Me.lb_kontrah.AutoSize = True
        Me.lb_kontrah.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_kontrah.Location = New System.Drawing.Point(389, 14)
        Me.lb_kontrah.Name = "lb_kontrah"
        Me.lb_kontrah.Size = New System.Drawing.Size(135, 24)
        Me.lb_kontrah.TabIndex = 2
        Me.lb_kontrah.Text = "kontrahentów"
        '
        'lb_slash
        '
        Me.lb_slash.AutoSize = True
        Me.lb_slash.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_slash.Location = New System.Drawing.Point(377, 14)
        Me.lb_slash.Name = "lb_slash"
        Me.lb_slash.Size = New System.Drawing.Size(16, 24)
        Me.lb_slash.TabIndex = 3
        Me.lb_slash.Text = "/"
        '
        'lb_dokum
        '
        Me.lb_dokum.AutoSize = True
        Me.lb_dokum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_dokum.Location = New System.Drawing.Point(254, 14)
        Me.lb_dokum.Name = "lb_dokum"
        Me.lb_dokum.Size = New System.Drawing.Size(129, 24)
        Me.lb_dokum.TabIndex = 1
        Me.lb_dokum.Text = "dokumentów"
        '
        'bt_end
        '
        Me.bt_end.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_end.Image = My.Resources.Resources.Log_Out_16x16
        Me.bt_end.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_end.Location = New System.Drawing.Point(1036, 6)
        Me.bt_end.Name = "bt_end"
        Me.bt_end.Size = New System.Drawing.Size(145, 30)
        Me.bt_end.TabIndex = 3
        Me.bt_end.Text = "&Wyjście"
        Me.bt_end.UseVisualStyleBackColor = True
        '
        'bt_ZapiszUstawienia
        '
        Me.bt_ZapiszUstawienia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_ZapiszUstawienia.Image = My.Resources.Resources.Save_16x16
        Me.bt_ZapiszUstawienia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_ZapiszUstawienia.Location = New System.Drawing.Point(877, 6)
        Me.bt_ZapiszUstawienia.Name = "bt_ZapiszUstawienia"
        Me.bt_ZapiszUstawienia.Size = New System.Drawing.Size(145, 30)
        Me.bt_ZapiszUstawienia.TabIndex = 2
        Me.bt_ZapiszUstawienia.Text = "&Zapisz ustawienia"
        Me.bt_ZapiszUstawienia.UseVisualStyleBackColor = True
        '
        'lb_abonemant
        '
        Me.lb_abonemant.AutoSize = True
        Me.lb_abonemant.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_abonemant.ForeColor = System.Drawing.Color.ForestGreen
        Me.lb_abonemant.Location = New System.Drawing.Point(770, 3)
        Me.lb_abonemant.Name = "lb_abonemant"
        Me.lb_abonemant.Size = New System.Drawing.Size(230, 16)
        Me.lb_abonemant.TabIndex = 6
        Me.lb_abonemant.Text = "Abonament ważny do 31.07.2016"
        Me.lb_abonemant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb_abonemant.Visible = False
        '
        'pic_NowaWersja
        '
        Me.pic_NowaWersja.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pic_NowaWersja.Image = My.Resources.Resources.NowaWersjaPlaska_270x25
        Me.pic_NowaWersja.Location = New System.Drawing.Point(400, 0)
        Me.pic_NowaWersja.Name = "pic_NowaWersja"
        Me.pic_NowaWersja.Size = New System.Drawing.Size(270, 25)
        Me.pic_NowaWersja.TabIndex = 7
        Me.pic_NowaWersja.TabStop = False
        Me.pic_NowaWersja.Visible = False
        '
        'PanelDown
        '
        Me.PanelDown.BackColor = System.Drawing.SystemColors.Control
        Me.PanelDown.Controls.Add(Me.bt_ZapiszUstawienia)
        Me.PanelDown.Controls.Add(Me.lb_demo)
        Me.PanelDown.Controls.Add(Me.bt_end)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 654)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(1208, 45)
        Me.PanelDown.TabIndex = 8
        '
        'PanelData
        '
        Me.PanelData.BackColor = System.Drawing.SystemColors.Control
        Me.PanelData.Controls.Add(Me.tbc)
        Me.PanelData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelData.Location = New System.Drawing.Point(0, 79)
        Me.PanelData.Name = "PanelData"
        Me.PanelData.Size = New System.Drawing.Size(1208, 575)
        Me.PanelData.TabIndex = 9
        '
        'tbc
        '
        Me.tbc.Controls.Add(Me.tb_kh)
        Me.tbc.Controls.Add(Me.tb_dni)
        Me.tbc.Controls.Add(Me.tb_wyst)
        Me.tbc.Controls.Add(Me.tb_tw)
        Me.tbc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbc.Location = New System.Drawing.Point(0, 0)
        Me.tbc.Name = "tbc"
        Me.tbc.SelectedIndex = 0
        Me.tbc.Size = New System.Drawing.Size(1208, 575)
        Me.tbc.TabIndex = 0
        '
        'tb_kh
        '
        Me.tb_kh.BackColor = System.Drawing.SystemColors.Control
        Me.tb_kh.Controls.Add(Me.PalnelFill)
        Me.tb_kh.Location = New System.Drawing.Point(4, 22)
        Me.tb_kh.Name = "tb_kh"
        Me.tb_kh.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_kh.Size = New System.Drawing.Size(1200, 549)
        Me.tb_kh.TabIndex = 0
        Me.tb_kh.Text = "Profilowanie widoczności DOKUMENTÓW i KONTRAHENTÓW"
        '
        'PalnelFill
        '
        Me.PalnelFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PalnelFill.Location = New System.Drawing.Point(3, 3)
        Me.PalnelFill.Name = "PalnelFill"
        Me.PalnelFill.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'PalnelFill.Panel1
        '
        Me.PalnelFill.Panel1.Controls.Add(Me.PanelTopLR)
        '
        'PalnelFill.Panel2
        '
        Me.PalnelFill.Panel2.Controls.Add(Me.PanelBottmLR)
        Me.PalnelFill.Size = New System.Drawing.Size(1194, 543)
        Me.PalnelFill.SplitterDistance = 269
        Me.PalnelFill.TabIndex = 2
        '
        'PanelTopLR
        '
        Me.PanelTopLR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTopLR.IsSplitterFixed = True
        Me.PanelTopLR.Location = New System.Drawing.Point(0, 0)
        Me.PanelTopLR.Name = "PanelTopLR"
        '
        'PanelTopLR.Panel1
        '
        Me.PanelTopLR.Panel1.Controls.Add(Me.lb_WylaczoneKhOpiekun)
        Me.PanelTopLR.Panel1.Controls.Add(Me.DaneOpN)
        Me.PanelTopLR.Panel1.Controls.Add(Me.bt_KhKopiuj)
        Me.PanelTopLR.Panel1.Controls.Add(Me.bt_KhOpUsun)
        Me.PanelTopLR.Panel1.Controls.Add(Me.bt_KhOpDodaj)
        Me.PanelTopLR.Panel1.Controls.Add(Me.bt_KhOpA_Usun)
        Me.PanelTopLR.Panel1.Controls.Add(Me.bt_KhOpA_Dodaj)
        Me.PanelTopLR.Panel1.Controls.Add(Me.Label3)
        '
        'PanelTopLR.Panel2
        '
        Me.PanelTopLR.Panel2.Controls.Add(Me.Label7)
        Me.PanelTopLR.Panel2.Controls.Add(Me.Label2)
        Me.PanelTopLR.Panel2.Controls.Add(Me.DaneOpW)
        Me.PanelTopLR.Size = New System.Drawing.Size(1194, 269)
        Me.PanelTopLR.SplitterDistance = 662
        Me.PanelTopLR.TabIndex = 0
        '
        'lb_WylaczoneKhOpiekun
        '
        Me.lb_WylaczoneKhOpiekun.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lb_WylaczoneKhOpiekun.AutoSize = True
        Me.lb_WylaczoneKhOpiekun.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_WylaczoneKhOpiekun.ForeColor = System.Drawing.Color.Red
        Me.lb_WylaczoneKhOpiekun.Location = New System.Drawing.Point(65, 120)
        Me.lb_WylaczoneKhOpiekun.Name = "lb_WylaczoneKhOpiekun"
        Me.lb_WylaczoneKhOpiekun.Size = New System.Drawing.Size(384, 24)
        Me.lb_WylaczoneKhOpiekun.TabIndex = 7
        Me.lb_WylaczoneKhOpiekun.Text = "Funkcja niedostępna wykup aktualizację"
        Me.lb_WylaczoneKhOpiekun.Visible = False
        '
        'DaneOpN
        '
        Me.DaneOpN.AllowUserToAddRows = False
        Me.DaneOpN.AllowUserToDeleteRows = False
        Me.DaneOpN.AllowUserToResizeColumns = False
        Me.DaneOpN.AllowUserToResizeRows = False
        Me.DaneOpN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaneOpN.BackgroundColor = System.Drawing.Color.Linen
        Me.DaneOpN.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DaneOpN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Linen
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DaneOpN.DefaultCellStyle = DataGridViewCellStyle1
        Me.DaneOpN.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DaneOpN.Location = New System.Drawing.Point(10, 29)
        Me.DaneOpN.Name = "DaneOpN"
        Me.DaneOpN.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.MistyRose
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DaneOpN.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DaneOpN.RowHeadersVisible = False
        Me.DaneOpN.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DaneOpN.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DaneOpN.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DaneOpN.ShowCellErrors = False
        Me.DaneOpN.ShowEditingIcon = False
        Me.DaneOpN.ShowRowErrors = False
        Me.DaneOpN.Size = New System.Drawing.Size(537, 224)
        Me.DaneOpN.TabIndex = 1
        '
        'bt_KhKopiuj
        '
        Me.bt_KhKopiuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_KhKopiuj.Location = New System.Drawing.Point(572, 170)
        Me.bt_KhKopiuj.Name = "bt_KhKopiuj"
        Me.bt_KhKopiuj.Size = New System.Drawing.Size(81, 81)
        Me.bt_KhKopiuj.TabIndex = 6
        Me.bt_KhKopiuj.Text = "&Kopiuj uprawnienia dla innych pracowników"
        Me.bt_KhKopiuj.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(460, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "FIRMY, których Pracownik NIE WIDZI danych, których OPIEKUNEM jest:"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.Location = New System.Drawing.Point(241, 309)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 15)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "LUB"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(420, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "FIRMY, których Pracownik WIDZI dane, których OPIEKUNEM jest:"
        '
        'DaneOpW
        '
        Me.DaneOpW.AllowUserToAddRows = False
        Me.DaneOpW.AllowUserToDeleteRows = False
        Me.DaneOpW.AllowUserToResizeColumns = False
        Me.DaneOpW.AllowUserToResizeRows = False
        Me.DaneOpW.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaneOpW.BackgroundColor = System.Drawing.Color.Honeydew
        Me.DaneOpW.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DaneOpW.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DaneOpW.DefaultCellStyle = DataGridViewCellStyle2
        Me.DaneOpW.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DaneOpW.Location = New System.Drawing.Point(3, 29)
        Me.DaneOpW.Name = "DaneOpW"
        Me.DaneOpW.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DaneOpW.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DaneOpW.RowHeadersVisible = False
        Me.DaneOpW.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DaneOpW.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DaneOpW.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DaneOpW.ShowCellErrors = False
        Me.DaneOpW.ShowEditingIcon = False
        Me.DaneOpW.ShowRowErrors = False
        Me.DaneOpW.Size = New System.Drawing.Size(515, 224)
        Me.DaneOpW.TabIndex = 1
        '
        'PanelBottmLR
        '
        Me.PanelBottmLR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBottmLR.IsSplitterFixed = True
        Me.PanelBottmLR.Location = New System.Drawing.Point(0, 0)
        Me.PanelBottmLR.Name = "PanelBottmLR"
        '
        'PanelBottmLR.Panel1
        '
        Me.PanelBottmLR.Panel1.Controls.Add(Me.DaneChN)
        Me.PanelBottmLR.Panel1.Controls.Add(Me.bt_KhChUsun)
        Me.PanelBottmLR.Panel1.Controls.Add(Me.bt_KhChDodaj)
        Me.PanelBottmLR.Panel1.Controls.Add(Me.Label6)
        Me.PanelBottmLR.Panel1.Controls.Add(Me.bt_KhChA_Usun)
        Me.PanelBottmLR.Panel1.Controls.Add(Me.bt_KhChA_Dodaj)
        '
        'PanelBottmLR.Panel2
        '
        Me.PanelBottmLR.Panel2.Controls.Add(Me.Label5)
        Me.PanelBottmLR.Panel2.Controls.Add(Me.DaneChW)
        Me.PanelBottmLR.Size = New System.Drawing.Size(1194, 270)
        Me.PanelBottmLR.SplitterDistance = 662
        Me.PanelBottmLR.TabIndex = 0
        '
        'DaneChN
        '
        Me.DaneChN.AllowUserToAddRows = False
        Me.DaneChN.AllowUserToDeleteRows = False
        Me.DaneChN.AllowUserToResizeColumns = False
        Me.DaneChN.AllowUserToResizeRows = False
        Me.DaneChN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaneChN.BackgroundColor = System.Drawing.Color.Linen
        Me.DaneChN.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DaneChN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Linen
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DaneChN.DefaultCellStyle = DataGridViewCellStyle9
        Me.DaneChN.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DaneChN.Location = New System.Drawing.Point(10, 26)
        Me.DaneChN.Name = "DaneChN"
        Me.DaneChN.ReadOnly = True
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.MistyRose
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DaneChN.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DaneChN.RowHeadersVisible = False
        Me.DaneChN.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DaneChN.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DaneChN.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DaneChN.ShowCellErrors = False
        Me.DaneChN.ShowEditingIcon = False
        Me.DaneChN.ShowRowErrors = False
        Me.DaneChN.Size = New System.Drawing.Size(537, 226)
        Me.DaneChN.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(393, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "FIRMY, których Pracownik NIE WIDZI danych, firmy z CECHĄ:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(353, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "FIRMY, których Pracownik WIDZI dane, firmy z CECHĄ:"
        '
        'DaneChW
        '
        Me.DaneChW.AllowUserToAddRows = False
        Me.DaneChW.AllowUserToDeleteRows = False
        Me.DaneChW.AllowUserToResizeColumns = False
        Me.DaneChW.AllowUserToResizeRows = False
        Me.DaneChW.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaneChW.BackgroundColor = System.Drawing.Color.Honeydew
        Me.DaneChW.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DaneChW.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DaneChW.DefaultCellStyle = DataGridViewCellStyle3
        Me.DaneChW.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DaneChW.Location = New System.Drawing.Point(3, 26)
        Me.DaneChW.Name = "DaneChW"
        Me.DaneChW.ReadOnly = True
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DaneChW.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.DaneChW.RowHeadersVisible = False
        Me.DaneChW.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DaneChW.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DaneChW.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DaneChW.ShowCellErrors = False
        Me.DaneChW.ShowEditingIcon = False
        Me.DaneChW.ShowRowErrors = False
        Me.DaneChW.Size = New System.Drawing.Size(515, 226)
        Me.DaneChW.TabIndex = 1
        '
        'tb_dni
        '
        Me.tb_dni.BackColor = System.Drawing.Color.LightYellow
        Me.tb_dni.Controls.Add(Me.bt_dni_kopiujPRC)
        Me.tb_dni.Controls.Add(Me.num_dni_ZST)
        Me.tb_dni.Controls.Add(Me.ch_dni_ZST)
        Me.tb_dni.Controls.Add(Me.lb_WylaczoneKhDni)
        Me.tb_dni.Controls.Add(Me.num_dni_ROZ)
        Me.tb_dni.Controls.Add(Me.ch_dni_ROZ)
        Me.tb_dni.Controls.Add(Me.num_dni_MAG)
        Me.tb_dni.Controls.Add(Me.ch_dni_MAG)
        Me.tb_dni.Controls.Add(Me.num_dni_ZKZD)
        Me.tb_dni.Controls.Add(Me.ch_dni_ZKZD)
        Me.tb_dni.Controls.Add(Me.num_dni_FSFZ)
        Me.tb_dni.Controls.Add(Me.ch_dni_FSFZ)
        Me.tb_dni.Controls.Add(Me.lb_info_dni)
        Me.tb_dni.Location = New System.Drawing.Point(4, 22)
        Me.tb_dni.Name = "tb_dni"
        Me.tb_dni.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_dni.Size = New System.Drawing.Size(1200, 549)
        Me.tb_dni.TabIndex = 1
        Me.tb_dni.Text = "Profilowanie widoczności DOKUMENTÓW (wg. DNI WSTECZ)"
        '
        'bt_dni_kopiujPRC
        '
        Me.bt_dni_kopiujPRC.Location = New System.Drawing.Point(27, 239)
        Me.bt_dni_kopiujPRC.Name = "bt_dni_kopiujPRC"
        Me.bt_dni_kopiujPRC.Size = New System.Drawing.Size(81, 81)
        Me.bt_dni_kopiujPRC.TabIndex = 11
        Me.bt_dni_kopiujPRC.Text = "&Kopiuj uprawnienia dla innych pracowników"
        Me.bt_dni_kopiujPRC.UseVisualStyleBackColor = True
        '
        'num_dni_ZST
        '
        Me.num_dni_ZST.Enabled = False
        Me.num_dni_ZST.Location = New System.Drawing.Point(295, 189)
        Me.num_dni_ZST.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_dni_ZST.Name = "num_dni_ZST"
        Me.num_dni_ZST.Size = New System.Drawing.Size(60, 20)
        Me.num_dni_ZST.TabIndex = 10
        '
        'ch_dni_ZST
        '
        Me.ch_dni_ZST.AutoSize = True
        Me.ch_dni_ZST.Location = New System.Drawing.Point(27, 190)
        Me.ch_dni_ZST.Name = "ch_dni_ZST"
        Me.ch_dni_ZST.Size = New System.Drawing.Size(168, 17)
        Me.ch_dni_ZST.TabIndex = 9
        Me.ch_dni_ZST.Text = "Zestawienia (w tym informator)"
        Me.ch_dni_ZST.UseVisualStyleBackColor = True
        '
        'lb_WylaczoneKhDni
        '
        Me.lb_WylaczoneKhDni.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lb_WylaczoneKhDni.AutoSize = True
        Me.lb_WylaczoneKhDni.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_WylaczoneKhDni.ForeColor = System.Drawing.Color.Red
        Me.lb_WylaczoneKhDni.Location = New System.Drawing.Point(373, 239)
        Me.lb_WylaczoneKhDni.Name = "lb_WylaczoneKhDni"
        Me.lb_WylaczoneKhDni.Size = New System.Drawing.Size(384, 24)
        Me.lb_WylaczoneKhDni.TabIndex = 12
        Me.lb_WylaczoneKhDni.Text = "Funkcja niedostępna wykup aktualizację"
        Me.lb_WylaczoneKhDni.Visible = False
        '
        'num_dni_ROZ
        '
        Me.num_dni_ROZ.Enabled = False
        Me.num_dni_ROZ.Location = New System.Drawing.Point(295, 159)
        Me.num_dni_ROZ.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_dni_ROZ.Name = "num_dni_ROZ"
        Me.num_dni_ROZ.Size = New System.Drawing.Size(60, 20)
        Me.num_dni_ROZ.TabIndex = 8
        '
        'ch_dni_ROZ
        '
        Me.ch_dni_ROZ.AutoSize = True
        Me.ch_dni_ROZ.Location = New System.Drawing.Point(27, 160)
        Me.ch_dni_ROZ.Name = "ch_dni_ROZ"
        Me.ch_dni_ROZ.Size = New System.Drawing.Size(86, 17)
        Me.ch_dni_ROZ.TabIndex = 7
        Me.ch_dni_ROZ.Text = "Rozrachunki"
        Me.ch_dni_ROZ.UseVisualStyleBackColor = True
        '
        'num_dni_MAG
        '
        Me.num_dni_MAG.Enabled = False
        Me.num_dni_MAG.Location = New System.Drawing.Point(295, 129)
        Me.num_dni_MAG.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_dni_MAG.Name = "num_dni_MAG"
        Me.num_dni_MAG.Size = New System.Drawing.Size(60, 20)
        Me.num_dni_MAG.TabIndex = 6
        '
        'ch_dni_MAG
        '
        Me.ch_dni_MAG.AutoSize = True
        Me.ch_dni_MAG.Location = New System.Drawing.Point(27, 130)
        Me.ch_dni_MAG.Name = "ch_dni_MAG"
        Me.ch_dni_MAG.Size = New System.Drawing.Size(262, 17)
        Me.ch_dni_MAG.TabIndex = 5
        Me.ch_dni_MAG.Text = "Dokumenty Magazynowe (PZ/PW/WZ/RW/MM)"
        Me.ch_dni_MAG.UseVisualStyleBackColor = True
        '
        'num_dni_ZKZD
        '
        Me.num_dni_ZKZD.Enabled = False
        Me.num_dni_ZKZD.Location = New System.Drawing.Point(295, 99)
        Me.num_dni_ZKZD.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_dni_ZKZD.Name = "num_dni_ZKZD"
        Me.num_dni_ZKZD.Size = New System.Drawing.Size(60, 20)
        Me.num_dni_ZKZD.TabIndex = 4
        '
        'ch_dni_ZKZD
        '
        Me.ch_dni_ZKZD.AutoSize = True
        Me.ch_dni_ZKZD.Location = New System.Drawing.Point(27, 100)
        Me.ch_dni_ZKZD.Name = "ch_dni_ZKZD"
        Me.ch_dni_ZKZD.Size = New System.Drawing.Size(197, 17)
        Me.ch_dni_ZKZD.TabIndex = 3
        Me.ch_dni_ZKZD.Text = "Zamówienia od klienta/do dostawcy"
        Me.ch_dni_ZKZD.UseVisualStyleBackColor = True
        '
        'num_dni_FSFZ
        '
        Me.num_dni_FSFZ.Enabled = False
        Me.num_dni_FSFZ.Location = New System.Drawing.Point(295, 69)
        Me.num_dni_FSFZ.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_dni_FSFZ.Name = "num_dni_FSFZ"
        Me.num_dni_FSFZ.Size = New System.Drawing.Size(60, 20)
        Me.num_dni_FSFZ.TabIndex = 2
        '
        'ch_dni_FSFZ
        '
        Me.ch_dni_FSFZ.AutoSize = True
        Me.ch_dni_FSFZ.Location = New System.Drawing.Point(27, 70)
        Me.ch_dni_FSFZ.Name = "ch_dni_FSFZ"
        Me.ch_dni_FSFZ.Size = New System.Drawing.Size(174, 17)
        Me.ch_dni_FSFZ.TabIndex = 1
        Me.ch_dni_FSFZ.Text = "Dokumenty Sprzedaży/Zakupu"
        Me.ch_dni_FSFZ.UseVisualStyleBackColor = True
        '
        'lb_info_dni
        '
        Me.lb_info_dni.AutoSize = True
        Me.lb_info_dni.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_info_dni.Location = New System.Drawing.Point(23, 19)
        Me.lb_info_dni.Name = "lb_info_dni"
        Me.lb_info_dni.Size = New System.Drawing.Size(677, 24)
        Me.lb_info_dni.TabIndex = 0
        Me.lb_info_dni.Text = "Ograniczenie widoczności dokumentów do określonej liczby dni wstecz"
        '
        'tb_wyst
        '
        Me.tb_wyst.BackColor = System.Drawing.Color.LavenderBlush
        Me.tb_wyst.Controls.Add(Me.bt_wyst_kopiujPRC)
        Me.tb_wyst.Controls.Add(Me.ch_wyst_ZST)
        Me.tb_wyst.Controls.Add(Me.lb_WylaczoneKhWyst)
        Me.tb_wyst.Controls.Add(Me.ch_wyst_ROZ)
        Me.tb_wyst.Controls.Add(Me.ch_wyst_MAG)
        Me.tb_wyst.Controls.Add(Me.ch_wyst_ZKZD)
        Me.tb_wyst.Controls.Add(Me.ch_wyst_FSFZ)
        Me.tb_wyst.Controls.Add(Me.lb_info_wyst)
        Me.tb_wyst.Location = New System.Drawing.Point(4, 22)
        Me.tb_wyst.Name = "tb_wyst"
        Me.tb_wyst.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_wyst.Size = New System.Drawing.Size(1200, 549)
        Me.tb_wyst.TabIndex = 3
        Me.tb_wyst.Text = "Profilowanie widoczności DOKUMENTÓW (wg. WYSTAWIAJĄCEGO)"
        '
        'bt_wyst_kopiujPRC
        '
        Me.bt_wyst_kopiujPRC.Location = New System.Drawing.Point(27, 239)
        Me.bt_wyst_kopiujPRC.Name = "bt_wyst_kopiujPRC"
        Me.bt_wyst_kopiujPRC.Size = New System.Drawing.Size(81, 81)
        Me.bt_wyst_kopiujPRC.TabIndex = 6
        Me.bt_wyst_kopiujPRC.Text = "&Kopiuj uprawnienia dla innych pracowników"
        Me.bt_wyst_kopiujPRC.UseVisualStyleBackColor = True
        '
        'ch_wyst_ZST
        '
        Me.ch_wyst_ZST.AutoSize = True
        Me.ch_wyst_ZST.Location = New System.Drawing.Point(27, 190)
        Me.ch_wyst_ZST.Name = "ch_wyst_ZST"
        Me.ch_wyst_ZST.Size = New System.Drawing.Size(169, 17)
        Me.ch_wyst_ZST.TabIndex = 5
        Me.ch_wyst_ZST.Text = "Zestawienia (w tym Informator)"
        Me.ch_wyst_ZST.UseVisualStyleBackColor = True
        '
        'lb_WylaczoneKhWyst
        '
        Me.lb_WylaczoneKhWyst.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lb_WylaczoneKhWyst.AutoSize = True
        Me.lb_WylaczoneKhWyst.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_WylaczoneKhWyst.ForeColor = System.Drawing.Color.Red
        Me.lb_WylaczoneKhWyst.Location = New System.Drawing.Point(373, 239)
        Me.lb_WylaczoneKhWyst.Name = "lb_WylaczoneKhWyst"
        Me.lb_WylaczoneKhWyst.Size = New System.Drawing.Size(384, 24)
        Me.lb_WylaczoneKhWyst.TabIndex = 7
        Me.lb_WylaczoneKhWyst.Text = "Funkcja niedostępna wykup aktualizację"
        Me.lb_WylaczoneKhWyst.Visible = False
        '
        'ch_wyst_ROZ
        '
        Me.ch_wyst_ROZ.AutoSize = True
        Me.ch_wyst_ROZ.Location = New System.Drawing.Point(27, 160)
        Me.ch_wyst_ROZ.Name = "ch_wyst_ROZ"
        Me.ch_wyst_ROZ.Size = New System.Drawing.Size(86, 17)
        Me.ch_wyst_ROZ.TabIndex = 4
        Me.ch_wyst_ROZ.Text = "Rozrachunki"
        Me.ch_wyst_ROZ.UseVisualStyleBackColor = True
        '
        'ch_wyst_MAG
        '
        Me.ch_wyst_MAG.AutoSize = True
        Me.ch_wyst_MAG.Location = New System.Drawing.Point(27, 130)
        Me.ch_wyst_MAG.Name = "ch_wyst_MAG"
        Me.ch_wyst_MAG.Size = New System.Drawing.Size(262, 17)
        Me.ch_wyst_MAG.TabIndex = 3
        Me.ch_wyst_MAG.Text = "Dokumenty Magazynowe (PZ/PW/WZ/RW/MM)"
        Me.ch_wyst_MAG.UseVisualStyleBackColor = True
        '
        'ch_wyst_ZKZD
        '
        Me.ch_wyst_ZKZD.AutoSize = True
        Me.ch_wyst_ZKZD.Location = New System.Drawing.Point(27, 100)
        Me.ch_wyst_ZKZD.Name = "ch_wyst_ZKZD"
        Me.ch_wyst_ZKZD.Size = New System.Drawing.Size(197, 17)
        Me.ch_wyst_ZKZD.TabIndex = 2
        Me.ch_wyst_ZKZD.Text = "Zamówienia od klienta/do dostawcy"
        Me.ch_wyst_ZKZD.UseVisualStyleBackColor = True
        '
        'ch_wyst_FSFZ
        '
        Me.ch_wyst_FSFZ.AutoSize = True
        Me.ch_wyst_FSFZ.Location = New System.Drawing.Point(27, 70)
        Me.ch_wyst_FSFZ.Name = "ch_wyst_FSFZ"
        Me.ch_wyst_FSFZ.Size = New System.Drawing.Size(174, 17)
        Me.ch_wyst_FSFZ.TabIndex = 1
        Me.ch_wyst_FSFZ.Text = "Dokumenty Sprzedaży/Zakupu"
        Me.ch_wyst_FSFZ.UseVisualStyleBackColor = True
        '
        'lb_info_wyst
        '
        Me.lb_info_wyst.AutoSize = True
        Me.lb_info_wyst.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_info_wyst.Location = New System.Drawing.Point(23, 19)
        Me.lb_info_wyst.Name = "lb_info_wyst"
        Me.lb_info_wyst.Size = New System.Drawing.Size(919, 24)
        Me.lb_info_wyst.TabIndex = 0
        Me.lb_info_wyst.Text = "Ograniczenie widoczności dokumentów TYLKO dokumentów wystawionych przez samego SIE" &
            "BIE"
        '
        'tb_tw
        '
        Me.tb_tw.BackColor = System.Drawing.Color.AliceBlue
        Me.tb_tw.Controls.Add(Me.SplitContainer1)
        Me.tb_tw.Location = New System.Drawing.Point(4, 22)
        Me.tb_tw.Name = "tb_tw"
        Me.tb_tw.Size = New System.Drawing.Size(1200, 549)
        Me.tb_tw.TabIndex = 2
        Me.tb_tw.Text = "Profilowanie widoczności TOWARÓW"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Size = New System.Drawing.Size(1200, 549)
        Me.SplitContainer1.SplitterDistance = 271
        Me.SplitContainer1.TabIndex = 3
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.lb_WylaczoneTw)
        Me.SplitContainer2.Panel1.Controls.Add(Me.DaneTwGrN)
        Me.SplitContainer2.Panel1.Controls.Add(Me.bt_TwKopiuj)
        Me.SplitContainer2.Panel1.Controls.Add(Me.bt_TwGr_Usun)
        Me.SplitContainer2.Panel1.Controls.Add(Me.bt_TwGr_Dodaj)
        Me.SplitContainer2.Panel1.Controls.Add(Me.bt_TwGrA_Usun)
        Me.SplitContainer2.Panel1.Controls.Add(Me.bt_TwGrA_Dodaj)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label8)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label9)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label10)
        Me.SplitContainer2.Panel2.Controls.Add(Me.DaneTwGrW)
        Me.SplitContainer2.Size = New System.Drawing.Size(1200, 271)
        Me.SplitContainer2.SplitterDistance = 665
        Me.SplitContainer2.TabIndex = 0
        '
        'lb_WylaczoneTw
        '
        Me.lb_WylaczoneTw.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lb_WylaczoneTw.AutoSize = True
        Me.lb_WylaczoneTw.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_WylaczoneTw.ForeColor = System.Drawing.Color.Red
        Me.lb_WylaczoneTw.Location = New System.Drawing.Point(65, 120)
        Me.lb_WylaczoneTw.Name = "lb_WylaczoneTw"
        Me.lb_WylaczoneTw.Size = New System.Drawing.Size(384, 24)
        Me.lb_WylaczoneTw.TabIndex = 8
        Me.lb_WylaczoneTw.Text = "Funkcja niedostępna wykup aktualizację"
        Me.lb_WylaczoneTw.Visible = False
        '
        'DaneTwGrN
        '
        Me.DaneTwGrN.AllowUserToAddRows = False
        Me.DaneTwGrN.AllowUserToDeleteRows = False
        Me.DaneTwGrN.AllowUserToResizeColumns = False
        Me.DaneTwGrN.AllowUserToResizeRows = False
        Me.DaneTwGrN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaneTwGrN.BackgroundColor = System.Drawing.Color.Linen
        Me.DaneTwGrN.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DaneTwGrN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Linen
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DaneTwGrN.DefaultCellStyle = DataGridViewCellStyle4
        Me.DaneTwGrN.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DaneTwGrN.Location = New System.Drawing.Point(10, 29)
        Me.DaneTwGrN.Name = "DaneTwGrN"
        Me.DaneTwGrN.ReadOnly = True
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.MistyRose
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DaneTwGrN.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DaneTwGrN.RowHeadersVisible = False
        Me.DaneTwGrN.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DaneTwGrN.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DaneTwGrN.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DaneTwGrN.ShowCellErrors = False
        Me.DaneTwGrN.ShowEditingIcon = False
        Me.DaneTwGrN.ShowRowErrors = False
        Me.DaneTwGrN.Size = New System.Drawing.Size(540, 226)
        Me.DaneTwGrN.TabIndex = 1
        '
        'bt_TwKopiuj
        '
        Me.bt_TwKopiuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_TwKopiuj.Location = New System.Drawing.Point(575, 170)
        Me.bt_TwKopiuj.Name = "bt_TwKopiuj"
        Me.bt_TwKopiuj.Size = New System.Drawing.Size(81, 81)
        Me.bt_TwKopiuj.TabIndex = 6
        Me.bt_TwKopiuj.Text = "&Kopiuj uprawnienia dla innych pracowników"
        Me.bt_TwKopiuj.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.Location = New System.Drawing.Point(7, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(396, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "TOWARY, których Pracownik NIE WIDZI, należące do GRUPY:"
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.Location = New System.Drawing.Point(242, 311)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 15)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "LUB"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(356, 15)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "TOWARY, które Pracownik WIDZI, należące do GRUPY:"
        '
        'DaneTwGrW
        '
        Me.DaneTwGrW.AllowUserToAddRows = False
        Me.DaneTwGrW.AllowUserToDeleteRows = False
        Me.DaneTwGrW.AllowUserToResizeColumns = False
        Me.DaneTwGrW.AllowUserToResizeRows = False
        Me.DaneTwGrW.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaneTwGrW.BackgroundColor = System.Drawing.Color.Honeydew
        Me.DaneTwGrW.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DaneTwGrW.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DaneTwGrW.DefaultCellStyle = DataGridViewCellStyle5
        Me.DaneTwGrW.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DaneTwGrW.Location = New System.Drawing.Point(3, 29)
        Me.DaneTwGrW.Name = "DaneTwGrW"
        Me.DaneTwGrW.ReadOnly = True
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DaneTwGrW.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DaneTwGrW.RowHeadersVisible = False
        Me.DaneTwGrW.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DaneTwGrW.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DaneTwGrW.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DaneTwGrW.ShowCellErrors = False
        Me.DaneTwGrW.ShowEditingIcon = False
        Me.DaneTwGrW.ShowRowErrors = False
        Me.DaneTwGrW.Size = New System.Drawing.Size(518, 226)
        Me.DaneTwGrW.TabIndex = 1
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.DaneTwChN)
        Me.SplitContainer3.Panel1.Controls.Add(Me.bt_TwChUsun)
        Me.SplitContainer3.Panel1.Controls.Add(Me.bt_TwChDodaj)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label11)
        Me.SplitContainer3.Panel1.Controls.Add(Me.bt_TwChA_Usun)
        Me.SplitContainer3.Panel1.Controls.Add(Me.bt_TwChA_Dodaj)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.Label12)
        Me.SplitContainer3.Panel2.Controls.Add(Me.DaneTwChW)
        Me.SplitContainer3.Size = New System.Drawing.Size(1200, 274)
        Me.SplitContainer3.SplitterDistance = 665
        Me.SplitContainer3.TabIndex = 0
        '
        'DaneTwChN
        '
        Me.DaneTwChN.AllowUserToAddRows = False
        Me.DaneTwChN.AllowUserToDeleteRows = False
        Me.DaneTwChN.AllowUserToResizeColumns = False
        Me.DaneTwChN.AllowUserToResizeRows = False
        Me.DaneTwChN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaneTwChN.BackgroundColor = System.Drawing.Color.Linen
        Me.DaneTwChN.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DaneTwChN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Linen
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DaneTwChN.DefaultCellStyle = DataGridViewCellStyle6
        Me.DaneTwChN.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DaneTwChN.Location = New System.Drawing.Point(10, 26)
        Me.DaneTwChN.Name = "DaneTwChN"
        Me.DaneTwChN.ReadOnly = True
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.MistyRose
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DaneTwChN.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DaneTwChN.RowHeadersVisible = False
        Me.DaneTwChN.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DaneTwChN.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DaneTwChN.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DaneTwChN.ShowCellErrors = False
        Me.DaneTwChN.ShowEditingIcon = False
        Me.DaneTwChN.ShowRowErrors = False
        Me.DaneTwChN.Size = New System.Drawing.Size(540, 230)
        Me.DaneTwChN.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label11.Location = New System.Drawing.Point(7, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(319, 15)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "TOWARY, których Pracownik NIE WIDZI z CECHĄ:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(279, 15)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "TOWARY, które Pracownik WIDZI z CECHĄ:"
        '
        'DaneTwChW
        '
        Me.DaneTwChW.AllowUserToAddRows = False
        Me.DaneTwChW.AllowUserToDeleteRows = False
        Me.DaneTwChW.AllowUserToResizeColumns = False
        Me.DaneTwChW.AllowUserToResizeRows = False
        Me.DaneTwChW.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaneTwChW.BackgroundColor = System.Drawing.Color.Honeydew
        Me.DaneTwChW.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DaneTwChW.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DaneTwChW.DefaultCellStyle = DataGridViewCellStyle15
        Me.DaneTwChW.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DaneTwChW.Location = New System.Drawing.Point(3, 26)
        Me.DaneTwChW.Name = "DaneTwChW"
        Me.DaneTwChW.ReadOnly = True
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DaneTwChW.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.DaneTwChW.RowHeadersVisible = False
        Me.DaneTwChW.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DaneTwChW.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DaneTwChW.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DaneTwChW.ShowCellErrors = False
        Me.DaneTwChW.ShowEditingIcon = False
        Me.DaneTwChW.ShowRowErrors = False
        Me.DaneTwChW.Size = New System.Drawing.Size(518, 230)
        Me.DaneTwChW.TabIndex = 1
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1208, 721)
        Me.Controls.Add(Me.PanelData)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.pic_NowaWersja)
        Me.Controls.Add(Me.lb_abonemant)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.SS1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(1220, 760)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Reg_Proj
        Me.SS1.ResumeLayout(False)
        Me.SS1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        CType(Me.pic_NowaWersja, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDown.ResumeLayout(False)
        Me.PanelDown.PerformLayout()
        Me.PanelData.ResumeLayout(False)
        Me.tbc.ResumeLayout(False)
        Me.tb_kh.ResumeLayout(False)
        Me.PalnelFill.Panel1.ResumeLayout(False)
        Me.PalnelFill.Panel2.ResumeLayout(False)
        CType(Me.PalnelFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PalnelFill.ResumeLayout(False)
        Me.PanelTopLR.Panel1.ResumeLayout(False)
        Me.PanelTopLR.Panel1.PerformLayout()
        Me.PanelTopLR.Panel2.ResumeLayout(False)
        Me.PanelTopLR.Panel2.PerformLayout()
        CType(Me.PanelTopLR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTopLR.ResumeLayout(False)
        CType(Me.DaneOpN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DaneOpW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottmLR.Panel1.ResumeLayout(False)
        Me.PanelBottmLR.Panel1.PerformLayout()
        Me.PanelBottmLR.Panel2.ResumeLayout(False)
        Me.PanelBottmLR.Panel2.PerformLayout()
        CType(Me.PanelBottmLR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottmLR.ResumeLayout(False)
        CType(Me.DaneChN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DaneChW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_dni.ResumeLayout(False)
        Me.tb_dni.PerformLayout()
        CType(Me.num_dni_ZST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_dni_ROZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_dni_MAG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_dni_ZKZD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_dni_FSFZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_wyst.ResumeLayout(False)
        Me.tb_wyst.PerformLayout()
        Me.tb_tw.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.DaneTwGrN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DaneTwGrW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.DaneTwChN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DaneTwChW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
