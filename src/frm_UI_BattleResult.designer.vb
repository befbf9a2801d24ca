Partial Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_UI_BattleResult))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Sorting = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.stats = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.eff1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.platoon1pic = New System.Windows.Forms.DataGridViewImageColumn()
        Me.badge1pic = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Player = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vehicle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vehType1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ContourIcon1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Frags = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ассистFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Damage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Xp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NamePict1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.TEST1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.platoon1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.badge1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.isAlive_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.isTeamKiller1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rank1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.anonim_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Xp2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Damage2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ассистFull2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frags2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContourIcon2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Vehicle2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Player2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.badge2pic = New System.Windows.Forms.DataGridViewImageColumn()
        Me.platoon2pic = New System.Windows.Forms.DataGridViewImageColumn()
        Me.stats2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.eff2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sorting2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TEST2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.platoon2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.badge2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.isAlive_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.isTeamKiller2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rank2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NamePict2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.vehType2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.anonim_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LabelЗапросСтаты1 = New System.Windows.Forms.Label()
        Me.Stata_1 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.WIN_1 = New System.Windows.Forms.Label()
        Me.WN_1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.РЭ_1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.WG_1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BTTL_1 = New System.Windows.Forms.Label()
        Me.LabelHP1 = New System.Windows.Forms.Label()
        Me.LabelHP2 = New System.Windows.Forms.Label()
        Me.LabelTypes2 = New System.Windows.Forms.Label()
        Me.LabelTypes1 = New System.Windows.Forms.Label()
        Me.Timer_СтатистикиВсехИгроков = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_ПоказатьСтаткуВыбранногоИгрока = New System.Windows.Forms.Timer(Me.components)
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton0 = New System.Windows.Forms.RadioButton()
        Me.Panel_Результаты = New System.Windows.Forms.Panel()
        Me.PictureTank = New System.Windows.Forms.PictureBox()
        Me.ToolTip_ЛичноеДело = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBox_realNames = New System.Windows.Forms.CheckBox()
        Me.PictureBox_TopLine = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Close = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Routes = New System.Windows.Forms.PictureBox()
        Me.Label_AchievList = New System.Windows.Forms.Label()
        Me.Picture_Achievements = New System.Windows.Forms.PictureBox()
        Me.Label_accountDBID = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Stata_1.SuspendLayout()
        Me.Panel_Результаты.SuspendLayout()
        CType(Me.PictureTank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_TopLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Close, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Routes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Achievements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersHeight = 25
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Sorting, Me.stats, Me.eff1, Me.platoon1pic, Me.badge1pic, Me.Player, Me.Vehicle, Me.vehType1, Me.ContourIcon1, Me.Frags, Me.ассистFull, Me.Damage, Me.Xp, Me.ID, Me.NamePict1, Me.TEST1, Me.platoon1, Me.badge1, Me.isAlive_1, Me.isTeamKiller1, Me.rank1, Me.anonim_1})
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(19, 105)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(615, 359)
        Me.DataGridView1.TabIndex = 0
        '
        'Sorting
        '
        Me.Sorting.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Sorting.FillWeight = 136.0!
        Me.Sorting.HeaderText = "Sorting"
        Me.Sorting.MinimumWidth = 20
        Me.Sorting.Name = "Sorting"
        Me.Sorting.ReadOnly = True
        Me.Sorting.Width = 20
        '
        'stats
        '
        Me.stats.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.stats.DefaultCellStyle = DataGridViewCellStyle1
        Me.stats.HeaderText = "wn8"
        Me.stats.MinimumWidth = 20
        Me.stats.Name = "stats"
        Me.stats.ReadOnly = True
        Me.stats.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.stats.Width = 20
        '
        'eff1
        '
        Me.eff1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.eff1.DefaultCellStyle = DataGridViewCellStyle2
        Me.eff1.HeaderText = "eff"
        Me.eff1.MinimumWidth = 20
        Me.eff1.Name = "eff1"
        Me.eff1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.eff1.Width = 20
        '
        'platoon1pic
        '
        Me.platoon1pic.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.platoon1pic.Description = "взвод"
        Me.platoon1pic.HeaderText = ""
        Me.platoon1pic.MinimumWidth = 18
        Me.platoon1pic.Name = "platoon1pic"
        Me.platoon1pic.Width = 18
        '
        'badge1pic
        '
        Me.badge1pic.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.badge1pic.Description = "нашивка"
        Me.badge1pic.HeaderText = ""
        Me.badge1pic.MinimumWidth = 23
        Me.badge1pic.Name = "badge1pic"
        Me.badge1pic.Width = 23
        '
        'Player
        '
        Me.Player.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Player.FillWeight = 150.0!
        Me.Player.HeaderText = "Боец"
        Me.Player.MinimumWidth = 130
        Me.Player.Name = "Player"
        Me.Player.ReadOnly = True
        Me.Player.Width = 130
        '
        'Vehicle
        '
        Me.Vehicle.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Vehicle.DefaultCellStyle = DataGridViewCellStyle3
        Me.Vehicle.HeaderText = "Машина"
        Me.Vehicle.MinimumWidth = 75
        Me.Vehicle.Name = "Vehicle"
        Me.Vehicle.ReadOnly = True
        Me.Vehicle.Width = 75
        '
        'vehType1
        '
        Me.vehType1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.vehType1.HeaderText = ""
        Me.vehType1.Name = "vehType1"
        Me.vehType1.Visible = False
        Me.vehType1.Width = 5
        '
        'ContourIcon1
        '
        Me.ContourIcon1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ContourIcon1.Description = "ContourIcon1"
        Me.ContourIcon1.HeaderText = ""
        Me.ContourIcon1.MinimumWidth = 100
        Me.ContourIcon1.Name = "ContourIcon1"
        '
        'Frags
        '
        Me.Frags.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.NullValue = Nothing
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Frags.DefaultCellStyle = DataGridViewCellStyle4
        Me.Frags.FillWeight = 15.0!
        Me.Frags.HeaderText = "Фраги"
        Me.Frags.MinimumWidth = 44
        Me.Frags.Name = "Frags"
        Me.Frags.ReadOnly = True
        Me.Frags.Width = 44
        '
        'ассистFull
        '
        Me.ассистFull.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ассистFull.DefaultCellStyle = DataGridViewCellStyle5
        Me.ассистFull.HeaderText = "Помощь"
        Me.ассистFull.MinimumWidth = 53
        Me.ассистFull.Name = "ассистFull"
        Me.ассистFull.ReadOnly = True
        Me.ассистFull.Width = 53
        '
        'Damage
        '
        Me.Damage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Damage.HeaderText = "Урон"
        Me.Damage.MinimumWidth = 53
        Me.Damage.Name = "Damage"
        Me.Damage.ReadOnly = True
        Me.Damage.Width = 53
        '
        'Xp
        '
        Me.Xp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Xp.DefaultCellStyle = DataGridViewCellStyle6
        Me.Xp.HeaderText = "Опыт"
        Me.Xp.MinimumWidth = 53
        Me.Xp.Name = "Xp"
        Me.Xp.ReadOnly = True
        Me.Xp.Width = 53
        '
        'ID
        '
        Me.ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ID.HeaderText = "ID в бою"
        Me.ID.MinimumWidth = 50
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        Me.ID.Width = 75
        '
        'NamePict1
        '
        Me.NamePict1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NamePict1.FillWeight = 136.0!
        Me.NamePict1.HeaderText = "NamePict1"
        Me.NamePict1.Name = "NamePict1"
        Me.NamePict1.ReadOnly = True
        Me.NamePict1.Visible = False
        Me.NamePict1.Width = 146
        '
        'TEST1
        '
        Me.TEST1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TEST1.HeaderText = "TEST1"
        Me.TEST1.Name = "TEST1"
        Me.TEST1.Width = 64
        '
        'platoon1
        '
        Me.platoon1.HeaderText = "platoon1"
        Me.platoon1.Name = "platoon1"
        Me.platoon1.Visible = False
        '
        'badge1
        '
        Me.badge1.HeaderText = "badge1"
        Me.badge1.Name = "badge1"
        Me.badge1.Visible = False
        '
        'isAlive_1
        '
        Me.isAlive_1.HeaderText = "isAlive_1"
        Me.isAlive_1.Name = "isAlive_1"
        Me.isAlive_1.Visible = False
        '
        'isTeamKiller1
        '
        Me.isTeamKiller1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.isTeamKiller1.HeaderText = "isTeamKiller1"
        Me.isTeamKiller1.Name = "isTeamKiller1"
        Me.isTeamKiller1.Visible = False
        Me.isTeamKiller1.Width = 5
        '
        'rank1
        '
        Me.rank1.HeaderText = "rank1"
        Me.rank1.Name = "rank1"
        Me.rank1.Visible = False
        '
        'anonim_1
        '
        Me.anonim_1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.anonim_1.HeaderText = "anonim_1"
        Me.anonim_1.MinimumWidth = 100
        Me.anonim_1.Name = "anonim_1"
        Me.anonim_1.Visible = False
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowDrop = True
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeColumns = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView2.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.DataGridView2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView2.ColumnHeadersHeight = 25
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Xp2, Me.Damage2, Me.ассистFull2, Me.Frags2, Me.ContourIcon2, Me.Vehicle2, Me.Player2, Me.badge2pic, Me.platoon2pic, Me.stats2, Me.eff2, Me.Sorting2, Me.ID2, Me.TEST2, Me.platoon2, Me.badge2, Me.isAlive_2, Me.isTeamKiller2, Me.rank2, Me.NamePict2, Me.vehType2, Me.anonim_2})
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView2.EnableHeadersVisualStyles = False
        Me.DataGridView2.Location = New System.Drawing.Point(645, 105)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(615, 359)
        Me.DataGridView2.TabIndex = 1
        '
        'Xp2
        '
        Me.Xp2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Xp2.DefaultCellStyle = DataGridViewCellStyle7
        Me.Xp2.HeaderText = "Опыт"
        Me.Xp2.MinimumWidth = 53
        Me.Xp2.Name = "Xp2"
        Me.Xp2.ReadOnly = True
        Me.Xp2.Width = 53
        '
        'Damage2
        '
        Me.Damage2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Damage2.HeaderText = "Урон"
        Me.Damage2.MinimumWidth = 53
        Me.Damage2.Name = "Damage2"
        Me.Damage2.ReadOnly = True
        Me.Damage2.Width = 53
        '
        'ассистFull2
        '
        Me.ассистFull2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ассистFull2.DefaultCellStyle = DataGridViewCellStyle8
        Me.ассистFull2.HeaderText = "Помощь"
        Me.ассистFull2.MinimumWidth = 53
        Me.ассистFull2.Name = "ассистFull2"
        Me.ассистFull2.ReadOnly = True
        Me.ассистFull2.Width = 53
        '
        'Frags2
        '
        Me.Frags2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Frags2.DefaultCellStyle = DataGridViewCellStyle9
        Me.Frags2.FillWeight = 15.0!
        Me.Frags2.HeaderText = "Фраги"
        Me.Frags2.MinimumWidth = 44
        Me.Frags2.Name = "Frags2"
        Me.Frags2.ReadOnly = True
        Me.Frags2.Width = 44
        '
        'ContourIcon2
        '
        Me.ContourIcon2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ContourIcon2.Description = "ContourIcon2"
        Me.ContourIcon2.HeaderText = ""
        Me.ContourIcon2.MinimumWidth = 100
        Me.ContourIcon2.Name = "ContourIcon2"
        '
        'Vehicle2
        '
        Me.Vehicle2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Vehicle2.HeaderText = "Машина"
        Me.Vehicle2.MinimumWidth = 75
        Me.Vehicle2.Name = "Vehicle2"
        Me.Vehicle2.ReadOnly = True
        Me.Vehicle2.Width = 75
        '
        'Player2
        '
        Me.Player2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Player2.DefaultCellStyle = DataGridViewCellStyle10
        Me.Player2.HeaderText = "Боец"
        Me.Player2.MinimumWidth = 130
        Me.Player2.Name = "Player2"
        Me.Player2.ReadOnly = True
        Me.Player2.Width = 130
        '
        'badge2pic
        '
        Me.badge2pic.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.badge2pic.Description = "нашивка"
        Me.badge2pic.HeaderText = ""
        Me.badge2pic.MinimumWidth = 23
        Me.badge2pic.Name = "badge2pic"
        Me.badge2pic.Width = 23
        '
        'platoon2pic
        '
        Me.platoon2pic.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.platoon2pic.Description = "взвод"
        Me.platoon2pic.HeaderText = ""
        Me.platoon2pic.MinimumWidth = 18
        Me.platoon2pic.Name = "platoon2pic"
        Me.platoon2pic.Width = 18
        '
        'stats2
        '
        Me.stats2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.stats2.DefaultCellStyle = DataGridViewCellStyle11
        Me.stats2.HeaderText = "wn8"
        Me.stats2.MinimumWidth = 20
        Me.stats2.Name = "stats2"
        Me.stats2.ReadOnly = True
        Me.stats2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.stats2.Width = 20
        '
        'eff2
        '
        Me.eff2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.eff2.DefaultCellStyle = DataGridViewCellStyle12
        Me.eff2.HeaderText = "eff"
        Me.eff2.MinimumWidth = 20
        Me.eff2.Name = "eff2"
        Me.eff2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.eff2.Width = 20
        '
        'Sorting2
        '
        Me.Sorting2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Sorting2.HeaderText = "Sorting"
        Me.Sorting2.MinimumWidth = 20
        Me.Sorting2.Name = "Sorting2"
        Me.Sorting2.ReadOnly = True
        Me.Sorting2.Width = 20
        '
        'ID2
        '
        Me.ID2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ID2.HeaderText = "ID в бою"
        Me.ID2.MinimumWidth = 50
        Me.ID2.Name = "ID2"
        Me.ID2.ReadOnly = True
        Me.ID2.Visible = False
        Me.ID2.Width = 75
        '
        'TEST2
        '
        Me.TEST2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TEST2.HeaderText = "TEST2"
        Me.TEST2.Name = "TEST2"
        Me.TEST2.Width = 64
        '
        'platoon2
        '
        Me.platoon2.HeaderText = "platoon2"
        Me.platoon2.Name = "platoon2"
        Me.platoon2.Visible = False
        '
        'badge2
        '
        Me.badge2.HeaderText = "badge1"
        Me.badge2.Name = "badge2"
        Me.badge2.Visible = False
        '
        'isAlive_2
        '
        Me.isAlive_2.HeaderText = "isAlive_2"
        Me.isAlive_2.Name = "isAlive_2"
        Me.isAlive_2.Visible = False
        '
        'isTeamKiller2
        '
        Me.isTeamKiller2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.isTeamKiller2.HeaderText = "isTeamKiller2"
        Me.isTeamKiller2.Name = "isTeamKiller2"
        Me.isTeamKiller2.Visible = False
        Me.isTeamKiller2.Width = 5
        '
        'rank2
        '
        Me.rank2.HeaderText = "rank2"
        Me.rank2.Name = "rank2"
        Me.rank2.Visible = False
        '
        'NamePict2
        '
        Me.NamePict2.HeaderText = "NamePict2"
        Me.NamePict2.Name = "NamePict2"
        Me.NamePict2.Visible = False
        '
        'vehType2
        '
        Me.vehType2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.vehType2.HeaderText = ""
        Me.vehType2.MinimumWidth = 100
        Me.vehType2.Name = "vehType2"
        Me.vehType2.Visible = False
        '
        'anonim_2
        '
        Me.anonim_2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.anonim_2.HeaderText = "anonim_2"
        Me.anonim_2.MinimumWidth = 50
        Me.anonim_2.Name = "anonim_2"
        Me.anonim_2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.anonim_2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.anonim_2.Visible = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Союзники"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(1162, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Противники"
        Me.Label2.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.Location = New System.Drawing.Point(595, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Label3"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Gray
        Me.LinkLabel1.Location = New System.Drawing.Point(519, 458)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(240, 49)
        Me.LinkLabel1.TabIndex = 11
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "0"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelЗапросСтаты1
        '
        Me.LabelЗапросСтаты1.AutoSize = True
        Me.LabelЗапросСтаты1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabelЗапросСтаты1.Location = New System.Drawing.Point(372, 186)
        Me.LabelЗапросСтаты1.Name = "LabelЗапросСтаты1"
        Me.LabelЗапросСтаты1.Size = New System.Drawing.Size(217, 14)
        Me.LabelЗапросСтаты1.TabIndex = 31
        Me.LabelЗапросСтаты1.Text = ".............................."
        Me.LabelЗапросСтаты1.Visible = False
        '
        'Stata_1
        '
        Me.Stata_1.Controls.Add(Me.Label9)
        Me.Stata_1.Controls.Add(Me.WIN_1)
        Me.Stata_1.Controls.Add(Me.WN_1)
        Me.Stata_1.Controls.Add(Me.Label10)
        Me.Stata_1.Controls.Add(Me.РЭ_1)
        Me.Stata_1.Controls.Add(Me.Label7)
        Me.Stata_1.Controls.Add(Me.WG_1)
        Me.Stata_1.Controls.Add(Me.Label5)
        Me.Stata_1.Controls.Add(Me.BTTL_1)
        Me.Stata_1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Stata_1.Location = New System.Drawing.Point(369, 151)
        Me.Stata_1.Name = "Stata_1"
        Me.Stata_1.Size = New System.Drawing.Size(227, 56)
        Me.Stata_1.TabIndex = 30
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.Stata_1, "Нажми чтобы открыть")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.Location = New System.Drawing.Point(103, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 14)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Побед"
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.Label9, "Нажми чтобы открыть")
        '
        'WIN_1
        '
        Me.WIN_1.AutoSize = True
        Me.WIN_1.BackColor = System.Drawing.Color.Transparent
        Me.WIN_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.WIN_1.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.WIN_1.Location = New System.Drawing.Point(145, 3)
        Me.WIN_1.Name = "WIN_1"
        Me.WIN_1.Size = New System.Drawing.Size(30, 13)
        Me.WIN_1.TabIndex = 24
        Me.WIN_1.Text = "47%"
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.WIN_1, "Нажми чтобы открыть")
        '
        'WN_1
        '
        Me.WN_1.AutoSize = True
        Me.WN_1.BackColor = System.Drawing.Color.Transparent
        Me.WN_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.WN_1.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.WN_1.Location = New System.Drawing.Point(140, 18)
        Me.WN_1.Name = "WN_1"
        Me.WN_1.Size = New System.Drawing.Size(35, 13)
        Me.WN_1.TabIndex = 22
        Me.WN_1.Text = "2222"
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.WN_1, "Нажми чтобы открыть")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.Location = New System.Drawing.Point(113, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 14)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "WN8"
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.Label10, "Нажми чтобы открыть")
        '
        'РЭ_1
        '
        Me.РЭ_1.AutoSize = True
        Me.РЭ_1.BackColor = System.Drawing.Color.Transparent
        Me.РЭ_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.РЭ_1.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.РЭ_1.Location = New System.Drawing.Point(61, 18)
        Me.РЭ_1.Name = "РЭ_1"
        Me.РЭ_1.Size = New System.Drawing.Size(35, 13)
        Me.РЭ_1.TabIndex = 20
        Me.РЭ_1.Text = "2222"
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.РЭ_1, "Нажми чтобы открыть")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.Location = New System.Drawing.Point(41, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 14)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "РЭ"
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.Label7, "Нажми чтобы открыть")
        '
        'WG_1
        '
        Me.WG_1.AutoSize = True
        Me.WG_1.BackColor = System.Drawing.Color.Transparent
        Me.WG_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.WG_1.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.WG_1.Location = New System.Drawing.Point(61, 3)
        Me.WG_1.Name = "WG_1"
        Me.WG_1.Size = New System.Drawing.Size(35, 13)
        Me.WG_1.TabIndex = 18
        Me.WG_1.Text = "5555"
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.WG_1, "Нажми чтобы открыть")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label5.Location = New System.Drawing.Point(41, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 14)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "WG"
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.Label5, "Нажми чтобы открыть")
        '
        'BTTL_1
        '
        Me.BTTL_1.AutoSize = True
        Me.BTTL_1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BTTL_1.Location = New System.Drawing.Point(1, 32)
        Me.BTTL_1.MinimumSize = New System.Drawing.Size(220, 0)
        Me.BTTL_1.Name = "BTTL_1"
        Me.BTTL_1.Size = New System.Drawing.Size(220, 14)
        Me.BTTL_1.TabIndex = 25
        Me.BTTL_1.Text = "26549 боёв на 2016-02-15"
        Me.BTTL_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_ЛичноеДело.SetToolTip(Me.BTTL_1, "Нажми чтобы открыть")
        '
        'LabelHP1
        '
        Me.LabelHP1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHP1.AutoSize = True
        Me.LabelHP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabelHP1.Location = New System.Drawing.Point(514, 28)
        Me.LabelHP1.MinimumSize = New System.Drawing.Size(100, 0)
        Me.LabelHP1.Name = "LabelHP1"
        Me.LabelHP1.Size = New System.Drawing.Size(100, 16)
        Me.LabelHP1.TabIndex = 32
        Me.LabelHP1.Text = "все хп"
        Me.LabelHP1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LabelHP1.Visible = False
        '
        'LabelHP2
        '
        Me.LabelHP2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHP2.AutoSize = True
        Me.LabelHP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabelHP2.Location = New System.Drawing.Point(648, 28)
        Me.LabelHP2.Name = "LabelHP2"
        Me.LabelHP2.Size = New System.Drawing.Size(53, 16)
        Me.LabelHP2.TabIndex = 33
        Me.LabelHP2.Text = "все хп"
        Me.LabelHP2.Visible = False
        '
        'LabelTypes2
        '
        Me.LabelTypes2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTypes2.AutoSize = True
        Me.LabelTypes2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabelTypes2.Location = New System.Drawing.Point(677, 31)
        Me.LabelTypes2.MinimumSize = New System.Drawing.Size(550, 0)
        Me.LabelTypes2.Name = "LabelTypes2"
        Me.LabelTypes2.Size = New System.Drawing.Size(550, 13)
        Me.LabelTypes2.TabIndex = 35
        Me.LabelTypes2.Text = "Противники"
        Me.LabelTypes2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelTypes2.Visible = False
        '
        'LabelTypes1
        '
        Me.LabelTypes1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTypes1.AutoSize = True
        Me.LabelTypes1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabelTypes1.Location = New System.Drawing.Point(28, 31)
        Me.LabelTypes1.MinimumSize = New System.Drawing.Size(573, 0)
        Me.LabelTypes1.Name = "LabelTypes1"
        Me.LabelTypes1.Size = New System.Drawing.Size(573, 13)
        Me.LabelTypes1.TabIndex = 34
        Me.LabelTypes1.Text = "Союзники"
        Me.LabelTypes1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelTypes1.Visible = False
        '
        'Timer_СтатистикиВсехИгроков
        '
        Me.Timer_СтатистикиВсехИгроков.Interval = 50
        '
        'RadioButton1
        '
        Me.RadioButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton1.ForeColor = System.Drawing.Color.White
        Me.RadioButton1.Location = New System.Drawing.Point(19, 530)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton1.TabIndex = 36
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton2.ForeColor = System.Drawing.Color.White
        Me.RadioButton2.Location = New System.Drawing.Point(19, 553)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton2.TabIndex = 37
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "RadioButton2"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton3.ForeColor = System.Drawing.Color.White
        Me.RadioButton3.Location = New System.Drawing.Point(19, 576)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton3.TabIndex = 38
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "RadioButton3"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton4.ForeColor = System.Drawing.Color.White
        Me.RadioButton4.Location = New System.Drawing.Point(19, 599)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton4.TabIndex = 39
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "RadioButton4"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton5.ForeColor = System.Drawing.Color.White
        Me.RadioButton5.Location = New System.Drawing.Point(19, 622)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton5.TabIndex = 40
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "RadioButton5"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton6.ForeColor = System.Drawing.Color.White
        Me.RadioButton6.Location = New System.Drawing.Point(19, 645)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton6.TabIndex = 41
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "RadioButton6"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton7.ForeColor = System.Drawing.Color.White
        Me.RadioButton7.Location = New System.Drawing.Point(19, 668)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton7.TabIndex = 42
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "RadioButton7"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton0
        '
        Me.RadioButton0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton0.AutoSize = True
        Me.RadioButton0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton0.ForeColor = System.Drawing.Color.White
        Me.RadioButton0.Location = New System.Drawing.Point(19, 507)
        Me.RadioButton0.Name = "RadioButton0"
        Me.RadioButton0.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton0.TabIndex = 43
        Me.RadioButton0.TabStop = True
        Me.RadioButton0.Text = "RadioButton0"
        Me.RadioButton0.UseVisualStyleBackColor = True
        '
        'Panel_Результаты
        '
        Me.Panel_Результаты.AllowDrop = True
        Me.Panel_Результаты.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Panel_Результаты.Controls.Add(Me.Label3)
        Me.Panel_Результаты.Controls.Add(Me.PictureTank)
        Me.Panel_Результаты.Controls.Add(Me.LabelЗапросСтаты1)
        Me.Panel_Результаты.Controls.Add(Me.Label4)
        Me.Panel_Результаты.Controls.Add(Me.Stata_1)
        Me.Panel_Результаты.Location = New System.Drawing.Point(155, 486)
        Me.Panel_Результаты.Name = "Panel_Результаты"
        Me.Panel_Результаты.Size = New System.Drawing.Size(1105, 216)
        Me.Panel_Результаты.TabIndex = 44
        '
        'PictureTank
        '
        Me.PictureTank.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureTank.Location = New System.Drawing.Point(402, 42)
        Me.PictureTank.Name = "PictureTank"
        Me.PictureTank.Size = New System.Drawing.Size(160, 100)
        Me.PictureTank.TabIndex = 5
        Me.PictureTank.TabStop = False
        '
        'ToolTip_ЛичноеДело
        '
        Me.ToolTip_ЛичноеДело.AutomaticDelay = 150
        Me.ToolTip_ЛичноеДело.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip_ЛичноеДело.ToolTipTitle = "Личное дело на сайте WG"
        '
        'CheckBox_realNames
        '
        Me.CheckBox_realNames.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox_realNames.AutoSize = True
        Me.CheckBox_realNames.Checked = True
        Me.CheckBox_realNames.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_realNames.Location = New System.Drawing.Point(19, 480)
        Me.CheckBox_realNames.Name = "CheckBox_realNames"
        Me.CheckBox_realNames.Size = New System.Drawing.Size(213, 17)
        Me.CheckBox_realNames.TabIndex = 47
        Me.CheckBox_realNames.Text = "Показывать реальные ники игроков"
        Me.CheckBox_realNames.UseVisualStyleBackColor = True
        '
        'PictureBox_TopLine
        '
        Me.PictureBox_TopLine.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox_TopLine.Location = New System.Drawing.Point(259, 17)
        Me.PictureBox_TopLine.Name = "PictureBox_TopLine"
        Me.PictureBox_TopLine.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox_TopLine.TabIndex = 46
        Me.PictureBox_TopLine.TabStop = False
        '
        'PictureBox_Close
        '
        Me.PictureBox_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Close.Location = New System.Drawing.Point(1240, 12)
        Me.PictureBox_Close.Name = "PictureBox_Close"
        Me.PictureBox_Close.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox_Close.TabIndex = 45
        Me.PictureBox_Close.TabStop = False
        '
        'PictureBox_Routes
        '
        Me.PictureBox_Routes.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox_Routes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_Routes.Location = New System.Drawing.Point(457, 107)
        Me.PictureBox_Routes.Name = "PictureBox_Routes"
        Me.PictureBox_Routes.Size = New System.Drawing.Size(355, 355)
        Me.PictureBox_Routes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Routes.TabIndex = 48
        Me.PictureBox_Routes.TabStop = False
        '
        'Label_AchievList
        '
        Me.Label_AchievList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_AchievList.AutoSize = True
        Me.Label_AchievList.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_AchievList.Location = New System.Drawing.Point(1066, 476)
        Me.Label_AchievList.Name = "Label_AchievList"
        Me.Label_AchievList.Size = New System.Drawing.Size(77, 14)
        Me.Label_AchievList.TabIndex = 32
        Me.Label_AchievList.Text = "AchievList"
        '
        'Picture_Achievements
        '
        Me.Picture_Achievements.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Picture_Achievements.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Achievements.Location = New System.Drawing.Point(39, 465)
        Me.Picture_Achievements.Name = "Picture_Achievements"
        Me.Picture_Achievements.Size = New System.Drawing.Size(1200, 40)
        Me.Picture_Achievements.TabIndex = 32
        Me.Picture_Achievements.TabStop = False
        '
        'Label_accountDBID
        '
        Me.Label_accountDBID.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label_accountDBID.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_accountDBID.Location = New System.Drawing.Point(543, 499)
        Me.Label_accountDBID.Name = "Label_accountDBID"
        Me.Label_accountDBID.Size = New System.Drawing.Size(189, 14)
        Me.Label_accountDBID.TabIndex = 49
        Me.Label_accountDBID.Text = "accountDBID"
        Me.Label_accountDBID.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frm_UI_BattleResult
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1280, 703)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.PictureBox_Routes)
        Me.Controls.Add(Me.Label_accountDBID)
        Me.Controls.Add(Me.Label_AchievList)
        Me.Controls.Add(Me.PictureBox_TopLine)
        Me.Controls.Add(Me.PictureBox_Close)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.RadioButton7)
        Me.Controls.Add(Me.RadioButton6)
        Me.Controls.Add(Me.RadioButton5)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.LabelHP2)
        Me.Controls.Add(Me.LabelHP1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelTypes2)
        Me.Controls.Add(Me.LabelTypes1)
        Me.Controls.Add(Me.RadioButton0)
        Me.Controls.Add(Me.CheckBox_realNames)
        Me.Controls.Add(Me.Picture_Achievements)
        Me.Controls.Add(Me.Panel_Результаты)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1900, 1080)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1280, 303)
        Me.Name = "frm_UI_BattleResult"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Результаты боя"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Stata_1.ResumeLayout(False)
        Me.Stata_1.PerformLayout()
        Me.Panel_Результаты.ResumeLayout(False)
        Me.Panel_Результаты.PerformLayout()
        CType(Me.PictureTank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_TopLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Close, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Routes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Achievements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
