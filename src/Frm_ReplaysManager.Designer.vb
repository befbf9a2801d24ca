Partial Class Frm_ReplaysManager
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ReplaysManager))
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.Button_Load = New System.Windows.Forms.Button()
        Me.Label_IndexSize = New System.Windows.Forms.Label()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Button_Filter = New System.Windows.Forms.Button()
        Me.Button_NoFilter = New System.Windows.Forms.Button()
        Me.Button_Open = New System.Windows.Forms.Button()
        Me.Button_FilterMinus = New System.Windows.Forms.Button()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.BW_loadCollection = New System.ComponentModel.BackgroundWorker()
        Me.Timer_Loading = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label_ПоказаноСтрок = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage_MyCollection = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage_Tree = New System.Windows.Forms.TabPage()
        Me.Button_Сумма = New System.Windows.Forms.Button()
        Me.CheckedListBox_Filters = New System.Windows.Forms.CheckedListBox()
        Me.TabPage_ColumnsPrefs = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Roll_VersionWithoutBuild = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Roll_VersionTwoDots = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Roll_VersionOnlyBuild = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_AuthorInSquad = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Игрок = New System.Windows.Forms.CheckBox()
        Me.CheckBox_КластерИгрока = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Клан = New System.Windows.Forms.CheckBox()
        Me.Button_ResetToDefault = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Время = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Счёт = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Результат = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Полный = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Дата = New System.Windows.Forms.CheckBox()
        Me.CheckBox_День = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Месяц = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Год = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Режим = New System.Windows.Forms.CheckBox()
        Me.CheckBox_ВидБоя = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Карта = New System.Windows.Forms.CheckBox()
        Me.CheckBox_УровеньБоя = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_КластерСервера = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Сервер = New System.Windows.Forms.CheckBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_УронКотметке = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Классность = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Отметка = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Фраги = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Урон = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Гусли = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Засвечено = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Опыт = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Слентой = New System.Windows.Forms.CheckBox()
        Me.CheckBox_ЧистыйОпыт = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Доход = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Наград = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Заблокировано = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Боны = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Голда = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Насвет = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Стан = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Машина = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Тип = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Уровень = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Нация = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_WgId = New System.Windows.Forms.CheckBox()
        Me.CheckBox_КодКарты = New System.Windows.Forms.CheckBox()
        Me.CheckBox_КодМашины = New System.Windows.Forms.CheckBox()
        Me.TabPage_IndexPrefs = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button_RescanCollection = New System.Windows.Forms.Button()
        Me.Label_DropHere = New System.Windows.Forms.Label()
        Me.Button_UpdateIndex = New System.Windows.Forms.Button()
        Me.Button_ResetIndex = New System.Windows.Forms.Button()
        Me.DGV_Folders = New System.Windows.Forms.DataGridView()
        Me.TabPage_Fafourites = New System.Windows.Forms.TabPage()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label_FavouriteFolder = New System.Windows.Forms.Label()
        Me.Button_SelectFavouriteFolder = New System.Windows.Forms.Button()
        Me.Button_ShowInGrid = New System.Windows.Forms.Button()
        Me.BW_ScanToCollection = New System.ComponentModel.BackgroundWorker()
        Me.ТаймерПрогноза = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_ЗагрузкиКоллекции = New System.Windows.Forms.Timer(Me.components)
        Me.BW_LoadCollectionToUI = New System.ComponentModel.BackgroundWorker()
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SeeInMainFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToFavouritesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddAllToFavouritesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteThisOneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteAllInTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BW_AutoCheckForNewFiles = New System.ComponentModel.BackgroundWorker()
        Me.Button_LastBattleDay = New System.Windows.Forms.Button()
        Me.Label_CurrentDay = New System.Windows.Forms.Label()
        Me.Button_NextDay = New System.Windows.Forms.Button()
        Me.Button_PrevDay = New System.Windows.Forms.Button()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Месяцы = New System.Windows.Forms.CheckBox()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage_MyCollection.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage_Tree.SuspendLayout()
        Me.TabPage_ColumnsPrefs.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabPage_IndexPrefs.SuspendLayout()
        CType(Me.DGV_Folders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Fafourites.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(78, 475)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(75, 23)
        Me.Button_Save.TabIndex = 0
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        Me.Button_Save.Visible = False
        '
        'Button_Load
        '
        Me.Button_Load.Location = New System.Drawing.Point(159, 508)
        Me.Button_Load.Name = "Button_Load"
        Me.Button_Load.Size = New System.Drawing.Size(75, 23)
        Me.Button_Load.TabIndex = 1
        Me.Button_Load.Text = "Load"
        Me.Button_Load.UseVisualStyleBackColor = True
        Me.Button_Load.Visible = False
        '
        'Label_IndexSize
        '
        Me.Label_IndexSize.AutoSize = True
        Me.Label_IndexSize.Location = New System.Drawing.Point(6, 9)
        Me.Label_IndexSize.Name = "Label_IndexSize"
        Me.Label_IndexSize.Size = New System.Drawing.Size(39, 13)
        Me.Label_IndexSize.TabIndex = 4
        Me.Label_IndexSize.Text = "Label1"
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV.Location = New System.Drawing.Point(359, 70)
        Me.DGV.MultiSelect = False
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.Size = New System.Drawing.Size(1133, 685)
        Me.DGV.TabIndex = 5
        '
        'Button_Filter
        '
        Me.Button_Filter.Location = New System.Drawing.Point(8, 19)
        Me.Button_Filter.Name = "Button_Filter"
        Me.Button_Filter.Size = New System.Drawing.Size(241, 23)
        Me.Button_Filter.TabIndex = 7
        Me.Button_Filter.Text = "Фильтр +"
        Me.Button_Filter.UseVisualStyleBackColor = True
        '
        'Button_NoFilter
        '
        Me.Button_NoFilter.Enabled = False
        Me.Button_NoFilter.Location = New System.Drawing.Point(870, 21)
        Me.Button_NoFilter.Name = "Button_NoFilter"
        Me.Button_NoFilter.Size = New System.Drawing.Size(75, 37)
        Me.Button_NoFilter.TabIndex = 8
        Me.Button_NoFilter.Text = "Очистить" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "фильтры" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Button_NoFilter.UseVisualStyleBackColor = True
        '
        'Button_Open
        '
        Me.Button_Open.Location = New System.Drawing.Point(78, 508)
        Me.Button_Open.Name = "Button_Open"
        Me.Button_Open.Size = New System.Drawing.Size(75, 23)
        Me.Button_Open.TabIndex = 11
        Me.Button_Open.Text = "Open"
        Me.Button_Open.UseVisualStyleBackColor = True
        Me.Button_Open.Visible = False
        '
        'Button_FilterMinus
        '
        Me.Button_FilterMinus.Location = New System.Drawing.Point(255, 19)
        Me.Button_FilterMinus.Name = "Button_FilterMinus"
        Me.Button_FilterMinus.Size = New System.Drawing.Size(241, 23)
        Me.Button_FilterMinus.TabIndex = 13
        Me.Button_FilterMinus.Text = "Фильтр --"
        Me.Button_FilterMinus.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.HotTracking = True
        Me.TreeView1.Location = New System.Drawing.Point(3, 3)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(331, 691)
        Me.TreeView1.TabIndex = 14
        '
        'BW_loadCollection
        '
        '
        'Timer_Loading
        '
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button_FilterMinus)
        Me.GroupBox1.Controls.Add(Me.Button_Filter)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(361, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(503, 52)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Настройка фильтра строк таблицы реплеев"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(8, 20)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(241, 21)
        Me.ComboBox1.TabIndex = 18
        Me.ComboBox1.TabStop = False
        Me.ComboBox1.Visible = False
        '
        'Label_ПоказаноСтрок
        '
        Me.Label_ПоказаноСтрок.AutoSize = True
        Me.Label_ПоказаноСтрок.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_ПоказаноСтрок.Location = New System.Drawing.Point(1210, 23)
        Me.Label_ПоказаноСтрок.Name = "Label_ПоказаноСтрок"
        Me.Label_ПоказаноСтрок.Size = New System.Drawing.Size(35, 37)
        Me.Label_ПоказаноСтрок.TabIndex = 16
        Me.Label_ПоказаноСтрок.Text = "0"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage_MyCollection)
        Me.TabControl1.Controls.Add(Me.TabPage_Fafourites)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(7, 11)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(346, 745)
        Me.TabControl1.TabIndex = 17
        '
        'TabPage_MyCollection
        '
        Me.TabPage_MyCollection.Controls.Add(Me.TabControl2)
        Me.TabPage_MyCollection.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_MyCollection.Name = "TabPage_MyCollection"
        Me.TabPage_MyCollection.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_MyCollection.Size = New System.Drawing.Size(338, 719)
        Me.TabPage_MyCollection.TabIndex = 0
        Me.TabPage_MyCollection.Text = "Моя коллекция"
        Me.TabPage_MyCollection.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabPage_Tree)
        Me.TabControl2.Controls.Add(Me.TabPage_ColumnsPrefs)
        Me.TabControl2.Controls.Add(Me.TabPage_IndexPrefs)
        Me.TabControl2.Location = New System.Drawing.Point(-4, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(345, 723)
        Me.TabControl2.TabIndex = 16
        '
        'TabPage_Tree
        '
        Me.TabPage_Tree.Controls.Add(Me.Button_Сумма)
        Me.TabPage_Tree.Controls.Add(Me.CheckedListBox_Filters)
        Me.TabPage_Tree.Controls.Add(Me.TreeView1)
        Me.TabPage_Tree.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Tree.Name = "TabPage_Tree"
        Me.TabPage_Tree.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Tree.Size = New System.Drawing.Size(337, 697)
        Me.TabPage_Tree.TabIndex = 0
        Me.TabPage_Tree.Text = "Древо"
        Me.TabPage_Tree.UseVisualStyleBackColor = True
        '
        'Button_Сумма
        '
        Me.Button_Сумма.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button_Сумма.Location = New System.Drawing.Point(299, 4)
        Me.Button_Сумма.Name = "Button_Сумма"
        Me.Button_Сумма.Size = New System.Drawing.Size(18, 22)
        Me.Button_Сумма.TabIndex = 14
        Me.Button_Сумма.Text = "∑"
        Me.Button_Сумма.UseVisualStyleBackColor = True
        '
        'CheckedListBox_Filters
        '
        Me.CheckedListBox_Filters.BackColor = System.Drawing.SystemColors.Info
        Me.CheckedListBox_Filters.FormattingEnabled = True
        Me.CheckedListBox_Filters.Location = New System.Drawing.Point(3, 658)
        Me.CheckedListBox_Filters.Name = "CheckedListBox_Filters"
        Me.CheckedListBox_Filters.Size = New System.Drawing.Size(331, 19)
        Me.CheckedListBox_Filters.TabIndex = 15
        Me.CheckedListBox_Filters.UseTabStops = False
        '
        'TabPage_ColumnsPrefs
        '
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.GroupBox10)
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.GroupBox3)
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.Button_ResetToDefault)
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.GroupBox2)
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.GroupBox4)
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.GroupBox5)
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.GroupBox9)
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.GroupBox6)
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.GroupBox7)
        Me.TabPage_ColumnsPrefs.Controls.Add(Me.GroupBox8)
        Me.TabPage_ColumnsPrefs.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_ColumnsPrefs.Name = "TabPage_ColumnsPrefs"
        Me.TabPage_ColumnsPrefs.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_ColumnsPrefs.Size = New System.Drawing.Size(337, 697)
        Me.TabPage_ColumnsPrefs.TabIndex = 1
        Me.TabPage_ColumnsPrefs.Text = "Настройка столбцов"
        Me.TabPage_ColumnsPrefs.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.CheckBox_Roll_VersionWithoutBuild)
        Me.GroupBox10.Controls.Add(Me.CheckBox_Roll_VersionTwoDots)
        Me.GroupBox10.Controls.Add(Me.CheckBox_Roll_VersionOnlyBuild)
        Me.GroupBox10.Location = New System.Drawing.Point(5, 57)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(329, 47)
        Me.GroupBox10.TabIndex = 54
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Клиент игры"
        '
        'CheckBox_Roll_VersionWithoutBuild
        '
        Me.CheckBox_Roll_VersionWithoutBuild.AutoSize = True
        Me.CheckBox_Roll_VersionWithoutBuild.Location = New System.Drawing.Point(16, 19)
        Me.CheckBox_Roll_VersionWithoutBuild.Name = "CheckBox_Roll_VersionWithoutBuild"
        Me.CheckBox_Roll_VersionWithoutBuild.Size = New System.Drawing.Size(63, 17)
        Me.CheckBox_Roll_VersionWithoutBuild.TabIndex = 49
        Me.CheckBox_Roll_VersionWithoutBuild.Text = "Версия"
        Me.CheckBox_Roll_VersionWithoutBuild.UseVisualStyleBackColor = True
        '
        'CheckBox_Roll_VersionTwoDots
        '
        Me.CheckBox_Roll_VersionTwoDots.AutoSize = True
        Me.CheckBox_Roll_VersionTwoDots.Location = New System.Drawing.Point(165, 19)
        Me.CheckBox_Roll_VersionTwoDots.Name = "CheckBox_Roll_VersionTwoDots"
        Me.CheckBox_Roll_VersionTwoDots.Size = New System.Drawing.Size(160, 17)
        Me.CheckBox_Roll_VersionTwoDots.TabIndex = 50
        Me.CheckBox_Roll_VersionTwoDots.Text = "Версия в две точки (Х.Х.Х)"
        Me.CheckBox_Roll_VersionTwoDots.UseVisualStyleBackColor = True
        '
        'CheckBox_Roll_VersionOnlyBuild
        '
        Me.CheckBox_Roll_VersionOnlyBuild.AutoSize = True
        Me.CheckBox_Roll_VersionOnlyBuild.Location = New System.Drawing.Point(99, 19)
        Me.CheckBox_Roll_VersionOnlyBuild.Name = "CheckBox_Roll_VersionOnlyBuild"
        Me.CheckBox_Roll_VersionOnlyBuild.Size = New System.Drawing.Size(63, 17)
        Me.CheckBox_Roll_VersionOnlyBuild.TabIndex = 51
        Me.CheckBox_Roll_VersionOnlyBuild.Text = "Сборка"
        Me.CheckBox_Roll_VersionOnlyBuild.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox_AuthorInSquad)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Игрок)
        Me.GroupBox3.Controls.Add(Me.CheckBox_КластерИгрока)
        Me.GroupBox3.Controls.Add(Me.CheckBox_Клан)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(329, 47)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Игрок"
        '
        'CheckBox_AuthorInSquad
        '
        Me.CheckBox_AuthorInSquad.AutoSize = True
        Me.CheckBox_AuthorInSquad.Location = New System.Drawing.Point(245, 20)
        Me.CheckBox_AuthorInSquad.Name = "CheckBox_AuthorInSquad"
        Me.CheckBox_AuthorInSquad.Size = New System.Drawing.Size(78, 17)
        Me.CheckBox_AuthorInSquad.TabIndex = 29
        Me.CheckBox_AuthorInSquad.Text = "Во взводе"
        Me.CheckBox_AuthorInSquad.UseVisualStyleBackColor = True
        '
        'CheckBox_Игрок
        '
        Me.CheckBox_Игрок.AutoSize = True
        Me.CheckBox_Игрок.Location = New System.Drawing.Point(16, 20)
        Me.CheckBox_Игрок.Name = "CheckBox_Игрок"
        Me.CheckBox_Игрок.Size = New System.Drawing.Size(48, 17)
        Me.CheckBox_Игрок.TabIndex = 26
        Me.CheckBox_Игрок.Text = "Имя"
        Me.CheckBox_Игрок.UseVisualStyleBackColor = True
        '
        'CheckBox_КластерИгрока
        '
        Me.CheckBox_КластерИгрока.AutoSize = True
        Me.CheckBox_КластерИгрока.Location = New System.Drawing.Point(165, 20)
        Me.CheckBox_КластерИгрока.Name = "CheckBox_КластерИгрока"
        Me.CheckBox_КластерИгрока.Size = New System.Drawing.Size(68, 17)
        Me.CheckBox_КластерИгрока.TabIndex = 27
        Me.CheckBox_КластерИгрока.Text = "Кластер"
        Me.CheckBox_КластерИгрока.UseVisualStyleBackColor = True
        '
        'CheckBox_Клан
        '
        Me.CheckBox_Клан.AutoSize = True
        Me.CheckBox_Клан.Location = New System.Drawing.Point(99, 20)
        Me.CheckBox_Клан.Name = "CheckBox_Клан"
        Me.CheckBox_Клан.Size = New System.Drawing.Size(51, 17)
        Me.CheckBox_Клан.TabIndex = 28
        Me.CheckBox_Клан.Text = "Клан"
        Me.CheckBox_Клан.UseVisualStyleBackColor = True
        '
        'Button_ResetToDefault
        '
        Me.Button_ResetToDefault.Location = New System.Drawing.Point(40, 592)
        Me.Button_ResetToDefault.Name = "Button_ResetToDefault"
        Me.Button_ResetToDefault.Size = New System.Drawing.Size(260, 23)
        Me.Button_ResetToDefault.TabIndex = 53
        Me.Button_ResetToDefault.Text = "Установить настройки столбцов по умолчанию"
        Me.Button_ResetToDefault.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox_Время)
        Me.GroupBox2.Controls.Add(Me.CheckBox_Счёт)
        Me.GroupBox2.Controls.Add(Me.CheckBox_Результат)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 335)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(329, 47)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Результаты боя"
        '
        'CheckBox_Время
        '
        Me.CheckBox_Время.AutoSize = True
        Me.CheckBox_Время.Location = New System.Drawing.Point(157, 20)
        Me.CheckBox_Время.Name = "CheckBox_Время"
        Me.CheckBox_Время.Size = New System.Drawing.Size(172, 17)
        Me.CheckBox_Время.TabIndex = 34
        Me.CheckBox_Время.Text = "Время (Продолжительность)"
        Me.CheckBox_Время.UseVisualStyleBackColor = True
        '
        'CheckBox_Счёт
        '
        Me.CheckBox_Счёт.AutoSize = True
        Me.CheckBox_Счёт.Location = New System.Drawing.Point(99, 20)
        Me.CheckBox_Счёт.Name = "CheckBox_Счёт"
        Me.CheckBox_Счёт.Size = New System.Drawing.Size(49, 17)
        Me.CheckBox_Счёт.TabIndex = 35
        Me.CheckBox_Счёт.Text = "Счёт"
        Me.CheckBox_Счёт.UseVisualStyleBackColor = True
        '
        'CheckBox_Результат
        '
        Me.CheckBox_Результат.AutoSize = True
        Me.CheckBox_Результат.Location = New System.Drawing.Point(16, 20)
        Me.CheckBox_Результат.Name = "CheckBox_Результат"
        Me.CheckBox_Результат.Size = New System.Drawing.Size(78, 17)
        Me.CheckBox_Результат.TabIndex = 33
        Me.CheckBox_Результат.Text = "Результат"
        Me.CheckBox_Результат.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBox_Полный)
        Me.GroupBox4.Controls.Add(Me.CheckBox_Дата)
        Me.GroupBox4.Controls.Add(Me.CheckBox_День)
        Me.GroupBox4.Controls.Add(Me.CheckBox_Месяц)
        Me.GroupBox4.Controls.Add(Me.CheckBox_Год)
        Me.GroupBox4.Controls.Add(Me.CheckBox_Режим)
        Me.GroupBox4.Controls.Add(Me.CheckBox_ВидБоя)
        Me.GroupBox4.Controls.Add(Me.CheckBox_Карта)
        Me.GroupBox4.Controls.Add(Me.CheckBox_УровеньБоя)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 162)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(329, 114)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Бой"
        '
        'CheckBox_Полный
        '
        Me.CheckBox_Полный.AutoSize = True
        Me.CheckBox_Полный.Location = New System.Drawing.Point(16, 19)
        Me.CheckBox_Полный.Name = "CheckBox_Полный"
        Me.CheckBox_Полный.Size = New System.Drawing.Size(127, 17)
        Me.CheckBox_Полный.TabIndex = 66
        Me.CheckBox_Полный.Text = "Записан полностью"
        Me.CheckBox_Полный.UseVisualStyleBackColor = True
        '
        'CheckBox_Дата
        '
        Me.CheckBox_Дата.AutoSize = True
        Me.CheckBox_Дата.Location = New System.Drawing.Point(16, 42)
        Me.CheckBox_Дата.Name = "CheckBox_Дата"
        Me.CheckBox_Дата.Size = New System.Drawing.Size(52, 17)
        Me.CheckBox_Дата.TabIndex = 42
        Me.CheckBox_Дата.Text = "Дата"
        Me.CheckBox_Дата.UseVisualStyleBackColor = True
        '
        'CheckBox_День
        '
        Me.CheckBox_День.AutoSize = True
        Me.CheckBox_День.Location = New System.Drawing.Point(99, 42)
        Me.CheckBox_День.Name = "CheckBox_День"
        Me.CheckBox_День.Size = New System.Drawing.Size(53, 17)
        Me.CheckBox_День.TabIndex = 43
        Me.CheckBox_День.Text = "День"
        Me.CheckBox_День.UseVisualStyleBackColor = True
        '
        'CheckBox_Месяц
        '
        Me.CheckBox_Месяц.AutoSize = True
        Me.CheckBox_Месяц.Location = New System.Drawing.Point(99, 65)
        Me.CheckBox_Месяц.Name = "CheckBox_Месяц"
        Me.CheckBox_Месяц.Size = New System.Drawing.Size(59, 17)
        Me.CheckBox_Месяц.TabIndex = 44
        Me.CheckBox_Месяц.Text = "Месяц"
        Me.CheckBox_Месяц.UseVisualStyleBackColor = True
        '
        'CheckBox_Год
        '
        Me.CheckBox_Год.AutoSize = True
        Me.CheckBox_Год.Location = New System.Drawing.Point(99, 88)
        Me.CheckBox_Год.Name = "CheckBox_Год"
        Me.CheckBox_Год.Size = New System.Drawing.Size(44, 17)
        Me.CheckBox_Год.TabIndex = 45
        Me.CheckBox_Год.Text = "Год"
        Me.CheckBox_Год.UseVisualStyleBackColor = True
        '
        'CheckBox_Режим
        '
        Me.CheckBox_Режим.AutoSize = True
        Me.CheckBox_Режим.Location = New System.Drawing.Point(16, 65)
        Me.CheckBox_Режим.Name = "CheckBox_Режим"
        Me.CheckBox_Режим.Size = New System.Drawing.Size(61, 17)
        Me.CheckBox_Режим.TabIndex = 31
        Me.CheckBox_Режим.Text = "Режим"
        Me.CheckBox_Режим.UseVisualStyleBackColor = True
        '
        'CheckBox_ВидБоя
        '
        Me.CheckBox_ВидБоя.AutoSize = True
        Me.CheckBox_ВидБоя.Location = New System.Drawing.Point(16, 88)
        Me.CheckBox_ВидБоя.Name = "CheckBox_ВидБоя"
        Me.CheckBox_ВидБоя.Size = New System.Drawing.Size(66, 17)
        Me.CheckBox_ВидБоя.TabIndex = 32
        Me.CheckBox_ВидБоя.Text = "Вид боя"
        Me.CheckBox_ВидБоя.UseVisualStyleBackColor = True
        '
        'CheckBox_Карта
        '
        Me.CheckBox_Карта.AutoSize = True
        Me.CheckBox_Карта.Location = New System.Drawing.Point(185, 65)
        Me.CheckBox_Карта.Name = "CheckBox_Карта"
        Me.CheckBox_Карта.Size = New System.Drawing.Size(56, 17)
        Me.CheckBox_Карта.TabIndex = 36
        Me.CheckBox_Карта.Text = "Карта"
        Me.CheckBox_Карта.UseVisualStyleBackColor = True
        '
        'CheckBox_УровеньБоя
        '
        Me.CheckBox_УровеньБоя.AutoSize = True
        Me.CheckBox_УровеньБоя.Location = New System.Drawing.Point(185, 42)
        Me.CheckBox_УровеньБоя.Name = "CheckBox_УровеньБоя"
        Me.CheckBox_УровеньБоя.Size = New System.Drawing.Size(91, 17)
        Me.CheckBox_УровеньБоя.TabIndex = 30
        Me.CheckBox_УровеньБоя.Text = "Уровень боя"
        Me.CheckBox_УровеньБоя.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBox_КластерСервера)
        Me.GroupBox5.Controls.Add(Me.CheckBox_Сервер)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 109)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(329, 47)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Сервер"
        '
        'CheckBox_КластерСервера
        '
        Me.CheckBox_КластерСервера.AutoSize = True
        Me.CheckBox_КластерСервера.Location = New System.Drawing.Point(99, 20)
        Me.CheckBox_КластерСервера.Name = "CheckBox_КластерСервера"
        Me.CheckBox_КластерСервера.Size = New System.Drawing.Size(113, 17)
        Me.CheckBox_КластерСервера.TabIndex = 29
        Me.CheckBox_КластерСервера.Text = "Кластер сервера"
        Me.CheckBox_КластерСервера.UseVisualStyleBackColor = True
        '
        'CheckBox_Сервер
        '
        Me.CheckBox_Сервер.AutoSize = True
        Me.CheckBox_Сервер.Location = New System.Drawing.Point(16, 20)
        Me.CheckBox_Сервер.Name = "CheckBox_Сервер"
        Me.CheckBox_Сервер.Size = New System.Drawing.Size(63, 17)
        Me.CheckBox_Сервер.TabIndex = 41
        Me.CheckBox_Сервер.Text = "Сервер"
        Me.CheckBox_Сервер.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.CheckBox_УронКотметке)
        Me.GroupBox9.Controls.Add(Me.CheckBox_Классность)
        Me.GroupBox9.Controls.Add(Me.CheckBox_Отметка)
        Me.GroupBox9.Location = New System.Drawing.Point(5, 531)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(329, 47)
        Me.GroupBox9.TabIndex = 52
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Результаты только в случайных боях"
        '
        'CheckBox_УронКотметке
        '
        Me.CheckBox_УронКотметке.AutoSize = True
        Me.CheckBox_УронКотметке.Location = New System.Drawing.Point(103, 21)
        Me.CheckBox_УронКотметке.Name = "CheckBox_УронКотметке"
        Me.CheckBox_УронКотметке.Size = New System.Drawing.Size(106, 17)
        Me.CheckBox_УронКотметке.TabIndex = 54
        Me.CheckBox_УронКотметке.Text = "Урон к отметке"
        Me.CheckBox_УронКотметке.UseVisualStyleBackColor = True
        '
        'CheckBox_Классность
        '
        Me.CheckBox_Классность.AutoSize = True
        Me.CheckBox_Классность.Location = New System.Drawing.Point(16, 21)
        Me.CheckBox_Классность.Name = "CheckBox_Классность"
        Me.CheckBox_Классность.Size = New System.Drawing.Size(86, 17)
        Me.CheckBox_Классность.TabIndex = 65
        Me.CheckBox_Классность.Text = "Классность"
        Me.CheckBox_Классность.UseVisualStyleBackColor = True
        '
        'CheckBox_Отметка
        '
        Me.CheckBox_Отметка.AutoSize = True
        Me.CheckBox_Отметка.Location = New System.Drawing.Point(212, 21)
        Me.CheckBox_Отметка.Name = "CheckBox_Отметка"
        Me.CheckBox_Отметка.Size = New System.Drawing.Size(117, 17)
        Me.CheckBox_Отметка.TabIndex = 64
        Me.CheckBox_Отметка.Text = "Отметка на ствол"
        Me.CheckBox_Отметка.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckBox_Фраги)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Урон)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Гусли)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Засвечено)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Опыт)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Слентой)
        Me.GroupBox6.Controls.Add(Me.CheckBox_ЧистыйОпыт)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Доход)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Наград)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Заблокировано)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Боны)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Голда)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Насвет)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Стан)
        Me.GroupBox6.Location = New System.Drawing.Point(5, 388)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(329, 137)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Результаты игрока"
        '
        'CheckBox_Фраги
        '
        Me.CheckBox_Фраги.AutoSize = True
        Me.CheckBox_Фраги.Location = New System.Drawing.Point(16, 20)
        Me.CheckBox_Фраги.Name = "CheckBox_Фраги"
        Me.CheckBox_Фраги.Size = New System.Drawing.Size(60, 17)
        Me.CheckBox_Фраги.TabIndex = 46
        Me.CheckBox_Фраги.Text = "Фраги"
        Me.CheckBox_Фраги.UseVisualStyleBackColor = True
        '
        'CheckBox_Урон
        '
        Me.CheckBox_Урон.AutoSize = True
        Me.CheckBox_Урон.Location = New System.Drawing.Point(16, 43)
        Me.CheckBox_Урон.Name = "CheckBox_Урон"
        Me.CheckBox_Урон.Size = New System.Drawing.Size(52, 17)
        Me.CheckBox_Урон.TabIndex = 47
        Me.CheckBox_Урон.Text = "Урон"
        Me.CheckBox_Урон.UseVisualStyleBackColor = True
        '
        'CheckBox_Гусли
        '
        Me.CheckBox_Гусли.AutoSize = True
        Me.CheckBox_Гусли.Location = New System.Drawing.Point(16, 89)
        Me.CheckBox_Гусли.Name = "CheckBox_Гусли"
        Me.CheckBox_Гусли.Size = New System.Drawing.Size(55, 17)
        Me.CheckBox_Гусли.TabIndex = 48
        Me.CheckBox_Гусли.Text = "Гусли"
        Me.CheckBox_Гусли.UseVisualStyleBackColor = True
        '
        'CheckBox_Засвечено
        '
        Me.CheckBox_Засвечено.AutoSize = True
        Me.CheckBox_Засвечено.Location = New System.Drawing.Point(99, 20)
        Me.CheckBox_Засвечено.Name = "CheckBox_Засвечено"
        Me.CheckBox_Засвечено.Size = New System.Drawing.Size(80, 17)
        Me.CheckBox_Засвечено.TabIndex = 56
        Me.CheckBox_Засвечено.Text = "Засвечено"
        Me.CheckBox_Засвечено.UseVisualStyleBackColor = True
        '
        'CheckBox_Опыт
        '
        Me.CheckBox_Опыт.AutoSize = True
        Me.CheckBox_Опыт.Location = New System.Drawing.Point(230, 20)
        Me.CheckBox_Опыт.Name = "CheckBox_Опыт"
        Me.CheckBox_Опыт.Size = New System.Drawing.Size(53, 17)
        Me.CheckBox_Опыт.TabIndex = 57
        Me.CheckBox_Опыт.Text = "Опыт"
        Me.CheckBox_Опыт.UseVisualStyleBackColor = True
        '
        'CheckBox_Слентой
        '
        Me.CheckBox_Слентой.AutoSize = True
        Me.CheckBox_Слентой.Location = New System.Drawing.Point(99, 89)
        Me.CheckBox_Слентой.Name = "CheckBox_Слентой"
        Me.CheckBox_Слентой.Size = New System.Drawing.Size(110, 17)
        Me.CheckBox_Слентой.TabIndex = 63
        Me.CheckBox_Слентой.Text = "Наград с лентой"
        Me.CheckBox_Слентой.UseVisualStyleBackColor = True
        '
        'CheckBox_ЧистыйОпыт
        '
        Me.CheckBox_ЧистыйОпыт.AutoSize = True
        Me.CheckBox_ЧистыйОпыт.Location = New System.Drawing.Point(230, 43)
        Me.CheckBox_ЧистыйОпыт.Name = "CheckBox_ЧистыйОпыт"
        Me.CheckBox_ЧистыйОпыт.Size = New System.Drawing.Size(93, 17)
        Me.CheckBox_ЧистыйОпыт.TabIndex = 58
        Me.CheckBox_ЧистыйОпыт.Text = "Чистый опыт"
        Me.CheckBox_ЧистыйОпыт.UseVisualStyleBackColor = True
        '
        'CheckBox_Доход
        '
        Me.CheckBox_Доход.AutoSize = True
        Me.CheckBox_Доход.Location = New System.Drawing.Point(230, 66)
        Me.CheckBox_Доход.Name = "CheckBox_Доход"
        Me.CheckBox_Доход.Size = New System.Drawing.Size(58, 17)
        Me.CheckBox_Доход.TabIndex = 59
        Me.CheckBox_Доход.Text = "Доход"
        Me.CheckBox_Доход.UseVisualStyleBackColor = True
        '
        'CheckBox_Наград
        '
        Me.CheckBox_Наград.AutoSize = True
        Me.CheckBox_Наград.Location = New System.Drawing.Point(99, 66)
        Me.CheckBox_Наград.Name = "CheckBox_Наград"
        Me.CheckBox_Наград.Size = New System.Drawing.Size(63, 17)
        Me.CheckBox_Наград.TabIndex = 62
        Me.CheckBox_Наград.Text = "Наград"
        Me.CheckBox_Наград.UseVisualStyleBackColor = True
        '
        'CheckBox_Заблокировано
        '
        Me.CheckBox_Заблокировано.AutoSize = True
        Me.CheckBox_Заблокировано.Location = New System.Drawing.Point(99, 43)
        Me.CheckBox_Заблокировано.Name = "CheckBox_Заблокировано"
        Me.CheckBox_Заблокировано.Size = New System.Drawing.Size(93, 17)
        Me.CheckBox_Заблокировано.TabIndex = 55
        Me.CheckBox_Заблокировано.Text = "Натанковано"
        Me.CheckBox_Заблокировано.UseVisualStyleBackColor = True
        '
        'CheckBox_Боны
        '
        Me.CheckBox_Боны.AutoSize = True
        Me.CheckBox_Боны.Location = New System.Drawing.Point(230, 89)
        Me.CheckBox_Боны.Name = "CheckBox_Боны"
        Me.CheckBox_Боны.Size = New System.Drawing.Size(53, 17)
        Me.CheckBox_Боны.TabIndex = 60
        Me.CheckBox_Боны.Text = "Боны"
        Me.CheckBox_Боны.UseVisualStyleBackColor = True
        '
        'CheckBox_Голда
        '
        Me.CheckBox_Голда.AutoSize = True
        Me.CheckBox_Голда.Location = New System.Drawing.Point(230, 112)
        Me.CheckBox_Голда.Name = "CheckBox_Голда"
        Me.CheckBox_Голда.Size = New System.Drawing.Size(56, 17)
        Me.CheckBox_Голда.TabIndex = 61
        Me.CheckBox_Голда.Text = "Голда"
        Me.CheckBox_Голда.UseVisualStyleBackColor = True
        '
        'CheckBox_Насвет
        '
        Me.CheckBox_Насвет.AutoSize = True
        Me.CheckBox_Насвет.Location = New System.Drawing.Point(16, 66)
        Me.CheckBox_Насвет.Name = "CheckBox_Насвет"
        Me.CheckBox_Насвет.Size = New System.Drawing.Size(63, 17)
        Me.CheckBox_Насвет.TabIndex = 52
        Me.CheckBox_Насвет.Text = "Насвет"
        Me.CheckBox_Насвет.UseVisualStyleBackColor = True
        '
        'CheckBox_Стан
        '
        Me.CheckBox_Стан.AutoSize = True
        Me.CheckBox_Стан.Location = New System.Drawing.Point(16, 112)
        Me.CheckBox_Стан.Name = "CheckBox_Стан"
        Me.CheckBox_Стан.Size = New System.Drawing.Size(50, 17)
        Me.CheckBox_Стан.TabIndex = 53
        Me.CheckBox_Стан.Text = "Стан"
        Me.CheckBox_Стан.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CheckBox_Машина)
        Me.GroupBox7.Controls.Add(Me.CheckBox_Тип)
        Me.GroupBox7.Controls.Add(Me.CheckBox_Уровень)
        Me.GroupBox7.Controls.Add(Me.CheckBox_Нация)
        Me.GroupBox7.Location = New System.Drawing.Point(5, 282)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(329, 47)
        Me.GroupBox7.TabIndex = 42
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Техника"
        '
        'CheckBox_Машина
        '
        Me.CheckBox_Машина.AutoSize = True
        Me.CheckBox_Машина.Location = New System.Drawing.Point(16, 21)
        Me.CheckBox_Машина.Name = "CheckBox_Машина"
        Me.CheckBox_Машина.Size = New System.Drawing.Size(67, 17)
        Me.CheckBox_Машина.TabIndex = 37
        Me.CheckBox_Машина.Text = "Машина"
        Me.CheckBox_Машина.UseVisualStyleBackColor = True
        '
        'CheckBox_Тип
        '
        Me.CheckBox_Тип.AutoSize = True
        Me.CheckBox_Тип.Location = New System.Drawing.Point(185, 21)
        Me.CheckBox_Тип.Name = "CheckBox_Тип"
        Me.CheckBox_Тип.Size = New System.Drawing.Size(45, 17)
        Me.CheckBox_Тип.TabIndex = 38
        Me.CheckBox_Тип.Text = "Тип"
        Me.CheckBox_Тип.UseVisualStyleBackColor = True
        '
        'CheckBox_Уровень
        '
        Me.CheckBox_Уровень.AutoSize = True
        Me.CheckBox_Уровень.Location = New System.Drawing.Point(99, 21)
        Me.CheckBox_Уровень.Name = "CheckBox_Уровень"
        Me.CheckBox_Уровень.Size = New System.Drawing.Size(70, 17)
        Me.CheckBox_Уровень.TabIndex = 39
        Me.CheckBox_Уровень.Text = "Уровень"
        Me.CheckBox_Уровень.UseVisualStyleBackColor = True
        '
        'CheckBox_Нация
        '
        Me.CheckBox_Нация.AutoSize = True
        Me.CheckBox_Нация.Location = New System.Drawing.Point(248, 21)
        Me.CheckBox_Нация.Name = "CheckBox_Нация"
        Me.CheckBox_Нация.Size = New System.Drawing.Size(58, 17)
        Me.CheckBox_Нация.TabIndex = 40
        Me.CheckBox_Нация.Text = "Нация"
        Me.CheckBox_Нация.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.CheckBox_WgId)
        Me.GroupBox8.Controls.Add(Me.CheckBox_КодКарты)
        Me.GroupBox8.Controls.Add(Me.CheckBox_КодМашины)
        Me.GroupBox8.Location = New System.Drawing.Point(5, 625)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(329, 47)
        Me.GroupBox8.TabIndex = 36
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Прочее"
        Me.GroupBox8.Visible = False
        '
        'CheckBox_WgId
        '
        Me.CheckBox_WgId.AutoSize = True
        Me.CheckBox_WgId.Location = New System.Drawing.Point(16, 19)
        Me.CheckBox_WgId.Name = "CheckBox_WgId"
        Me.CheckBox_WgId.Size = New System.Drawing.Size(52, 17)
        Me.CheckBox_WgId.TabIndex = 49
        Me.CheckBox_WgId.Text = "WgId"
        Me.CheckBox_WgId.UseVisualStyleBackColor = True
        '
        'CheckBox_КодКарты
        '
        Me.CheckBox_КодКарты.AutoSize = True
        Me.CheckBox_КодКарты.Location = New System.Drawing.Point(230, 19)
        Me.CheckBox_КодКарты.Name = "CheckBox_КодКарты"
        Me.CheckBox_КодКарты.Size = New System.Drawing.Size(79, 17)
        Me.CheckBox_КодКарты.TabIndex = 50
        Me.CheckBox_КодКарты.Text = "Код карты"
        Me.CheckBox_КодКарты.UseVisualStyleBackColor = True
        '
        'CheckBox_КодМашины
        '
        Me.CheckBox_КодМашины.AutoSize = True
        Me.CheckBox_КодМашины.Location = New System.Drawing.Point(99, 19)
        Me.CheckBox_КодМашины.Name = "CheckBox_КодМашины"
        Me.CheckBox_КодМашины.Size = New System.Drawing.Size(90, 17)
        Me.CheckBox_КодМашины.TabIndex = 51
        Me.CheckBox_КодМашины.Text = "Код машины"
        Me.CheckBox_КодМашины.UseVisualStyleBackColor = True
        '
        'TabPage_IndexPrefs
        '
        Me.TabPage_IndexPrefs.Controls.Add(Me.Label2)
        Me.TabPage_IndexPrefs.Controls.Add(Me.Label_IndexSize)
        Me.TabPage_IndexPrefs.Controls.Add(Me.Button_RescanCollection)
        Me.TabPage_IndexPrefs.Controls.Add(Me.Label_DropHere)
        Me.TabPage_IndexPrefs.Controls.Add(Me.Button_UpdateIndex)
        Me.TabPage_IndexPrefs.Controls.Add(Me.Button_ResetIndex)
        Me.TabPage_IndexPrefs.Controls.Add(Me.DGV_Folders)
        Me.TabPage_IndexPrefs.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_IndexPrefs.Name = "TabPage_IndexPrefs"
        Me.TabPage_IndexPrefs.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_IndexPrefs.Size = New System.Drawing.Size(337, 697)
        Me.TabPage_IndexPrefs.TabIndex = 2
        Me.TabPage_IndexPrefs.Text = "Настройка папок и индекса"
        Me.TabPage_IndexPrefs.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Список папок с коллекцией реплеев"
        '
        'Button_RescanCollection
        '
        Me.Button_RescanCollection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_RescanCollection.Location = New System.Drawing.Point(3, 658)
        Me.Button_RescanCollection.Name = "Button_RescanCollection"
        Me.Button_RescanCollection.Size = New System.Drawing.Size(162, 34)
        Me.Button_RescanCollection.TabIndex = 22
        Me.Button_RescanCollection.Text = "Переиндексировать " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "заново всю коллекцию"
        Me.Button_RescanCollection.UseVisualStyleBackColor = True
        '
        'Label_DropHere
        '
        Me.Label_DropHere.AutoSize = True
        Me.Label_DropHere.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_DropHere.Location = New System.Drawing.Point(5, 96)
        Me.Label_DropHere.Name = "Label_DropHere"
        Me.Label_DropHere.Size = New System.Drawing.Size(325, 16)
        Me.Label_DropHere.TabIndex = 21
        Me.Label_DropHere.Text = "Перетаскивайте сюда папки с вашими реплеями"
        '
        'Button_UpdateIndex
        '
        Me.Button_UpdateIndex.Location = New System.Drawing.Point(230, 34)
        Me.Button_UpdateIndex.Name = "Button_UpdateIndex"
        Me.Button_UpdateIndex.Size = New System.Drawing.Size(103, 35)
        Me.Button_UpdateIndex.TabIndex = 19
        Me.Button_UpdateIndex.Text = "Обновить индекс коллекции"
        Me.Button_UpdateIndex.UseVisualStyleBackColor = True
        '
        'Button_ResetIndex
        '
        Me.Button_ResetIndex.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_ResetIndex.Location = New System.Drawing.Point(171, 658)
        Me.Button_ResetIndex.Name = "Button_ResetIndex"
        Me.Button_ResetIndex.Size = New System.Drawing.Size(162, 34)
        Me.Button_ResetIndex.TabIndex = 20
        Me.Button_ResetIndex.Text = "Полностью очистить информацию о коллекции"
        Me.Button_ResetIndex.UseVisualStyleBackColor = True
        '
        'DGV_Folders
        '
        Me.DGV_Folders.AllowDrop = True
        Me.DGV_Folders.AllowUserToAddRows = False
        Me.DGV_Folders.AllowUserToResizeColumns = False
        Me.DGV_Folders.AllowUserToResizeRows = False
        Me.DGV_Folders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_Folders.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGV_Folders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Folders.Location = New System.Drawing.Point(3, 75)
        Me.DGV_Folders.Name = "DGV_Folders"
        Me.DGV_Folders.ReadOnly = True
        Me.DGV_Folders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Folders.Size = New System.Drawing.Size(330, 581)
        Me.DGV_Folders.TabIndex = 13
        '
        'TabPage_Fafourites
        '
        Me.TabPage_Fafourites.Controls.Add(Me.GroupBox11)
        Me.TabPage_Fafourites.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Fafourites.Name = "TabPage_Fafourites"
        Me.TabPage_Fafourites.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Fafourites.Size = New System.Drawing.Size(338, 719)
        Me.TabPage_Fafourites.TabIndex = 1
        Me.TabPage_Fafourites.Text = "Избранное"
        Me.TabPage_Fafourites.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label_FavouriteFolder)
        Me.GroupBox11.Controls.Add(Me.Button_SelectFavouriteFolder)
        Me.GroupBox11.Controls.Add(Me.Button_ShowInGrid)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 15)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(327, 89)
        Me.GroupBox11.TabIndex = 19
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Папка избранных реплеев"
        '
        'Label_FavouriteFolder
        '
        Me.Label_FavouriteFolder.AutoSize = True
        Me.Label_FavouriteFolder.Location = New System.Drawing.Point(5, 20)
        Me.Label_FavouriteFolder.MaximumSize = New System.Drawing.Size(333, 40)
        Me.Label_FavouriteFolder.Name = "Label_FavouriteFolder"
        Me.Label_FavouriteFolder.Size = New System.Drawing.Size(91, 13)
        Me.Label_FavouriteFolder.TabIndex = 16
        Me.Label_FavouriteFolder.Text = "Ещё не выбрана"
        '
        'Button_SelectFavouriteFolder
        '
        Me.Button_SelectFavouriteFolder.Location = New System.Drawing.Point(219, 58)
        Me.Button_SelectFavouriteFolder.Name = "Button_SelectFavouriteFolder"
        Me.Button_SelectFavouriteFolder.Size = New System.Drawing.Size(103, 23)
        Me.Button_SelectFavouriteFolder.TabIndex = 17
        Me.Button_SelectFavouriteFolder.Text = "Выбрать папку"
        Me.Button_SelectFavouriteFolder.UseVisualStyleBackColor = True
        '
        'Button_ShowInGrid
        '
        Me.Button_ShowInGrid.Enabled = False
        Me.Button_ShowInGrid.Location = New System.Drawing.Point(103, 58)
        Me.Button_ShowInGrid.Name = "Button_ShowInGrid"
        Me.Button_ShowInGrid.Size = New System.Drawing.Size(219, 23)
        Me.Button_ShowInGrid.TabIndex = 18
        Me.Button_ShowInGrid.Text = "Показать избранные реплеи в таблице"
        Me.Button_ShowInGrid.UseVisualStyleBackColor = True
        Me.Button_ShowInGrid.Visible = False
        '
        'BW_ScanToCollection
        '
        '
        'ТаймерПрогноза
        '
        '
        'Timer_ЗагрузкиКоллекции
        '
        '
        'BW_LoadCollectionToUI
        '
        '
        'FBD
        '
        Me.FBD.Description = "Выбор папки для избранных реплеев"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeeInMainFormToolStripMenuItem, Me.AddToFavouritesToolStripMenuItem, Me.AddAllToFavouritesToolStripMenuItem, Me.DeleteThisOneToolStripMenuItem, Me.DeleteAllInTableToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(288, 114)
        '
        'SeeInMainFormToolStripMenuItem
        '
        Me.SeeInMainFormToolStripMenuItem.Name = "SeeInMainFormToolStripMenuItem"
        Me.SeeInMainFormToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.SeeInMainFormToolStripMenuItem.Text = "Показать результаты боя"
        '
        'AddToFavouritesToolStripMenuItem
        '
        Me.AddToFavouritesToolStripMenuItem.Name = "AddToFavouritesToolStripMenuItem"
        Me.AddToFavouritesToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.AddToFavouritesToolStripMenuItem.Text = "AddToFavourites"
        '
        'AddAllToFavouritesToolStripMenuItem
        '
        Me.AddAllToFavouritesToolStripMenuItem.Name = "AddAllToFavouritesToolStripMenuItem"
        Me.AddAllToFavouritesToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.AddAllToFavouritesToolStripMenuItem.Text = "Добавить ВСЕ эти реплеи в Избранное"
        '
        'DeleteThisOneToolStripMenuItem
        '
        Me.DeleteThisOneToolStripMenuItem.Name = "DeleteThisOneToolStripMenuItem"
        Me.DeleteThisOneToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.DeleteThisOneToolStripMenuItem.Text = "Удалить ОДИН этот реплей в Корзину"
        '
        'DeleteAllInTableToolStripMenuItem
        '
        Me.DeleteAllInTableToolStripMenuItem.Name = "DeleteAllInTableToolStripMenuItem"
        Me.DeleteAllInTableToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.DeleteAllInTableToolStripMenuItem.Text = "Удалить ВСЕ эти реплеи в Корзину"
        '
        'BW_AutoCheckForNewFiles
        '
        '
        'Button_LastBattleDay
        '
        Me.Button_LastBattleDay.Enabled = False
        Me.Button_LastBattleDay.Location = New System.Drawing.Point(34, 19)
        Me.Button_LastBattleDay.Name = "Button_LastBattleDay"
        Me.Button_LastBattleDay.Size = New System.Drawing.Size(191, 23)
        Me.Button_LastBattleDay.TabIndex = 19
        Me.Button_LastBattleDay.Text = "Показать последний день боёв"
        Me.Button_LastBattleDay.UseVisualStyleBackColor = True
        '
        'Label_CurrentDay
        '
        Me.Label_CurrentDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_CurrentDay.Location = New System.Drawing.Point(85, 22)
        Me.Label_CurrentDay.Name = "Label_CurrentDay"
        Me.Label_CurrentDay.Size = New System.Drawing.Size(95, 17)
        Me.Label_CurrentDay.TabIndex = 20
        Me.Label_CurrentDay.Text = "CurrentDay"
        Me.Label_CurrentDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_NextDay
        '
        Me.Button_NextDay.Enabled = False
        Me.Button_NextDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button_NextDay.Location = New System.Drawing.Point(180, 19)
        Me.Button_NextDay.Name = "Button_NextDay"
        Me.Button_NextDay.Size = New System.Drawing.Size(75, 23)
        Me.Button_NextDay.TabIndex = 23
        Me.Button_NextDay.Text = "Туда"
        Me.Button_NextDay.UseVisualStyleBackColor = True
        '
        'Button_PrevDay
        '
        Me.Button_PrevDay.Enabled = False
        Me.Button_PrevDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button_PrevDay.Location = New System.Drawing.Point(10, 19)
        Me.Button_PrevDay.Name = "Button_PrevDay"
        Me.Button_PrevDay.Size = New System.Drawing.Size(75, 23)
        Me.Button_PrevDay.TabIndex = 24
        Me.Button_PrevDay.Text = "Сюда"
        Me.Button_PrevDay.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.CheckBox_Месяцы)
        Me.GroupBox12.Controls.Add(Me.Button_PrevDay)
        Me.GroupBox12.Controls.Add(Me.Button_NextDay)
        Me.GroupBox12.Controls.Add(Me.Label_CurrentDay)
        Me.GroupBox12.Controls.Add(Me.Button_LastBattleDay)
        Me.GroupBox12.Location = New System.Drawing.Point(951, 11)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(261, 52)
        Me.GroupBox12.TabIndex = 25
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Один день боёв"
        '
        'CheckBox_Месяцы
        '
        Me.CheckBox_Месяцы.AutoSize = True
        Me.CheckBox_Месяцы.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CheckBox_Месяцы.Location = New System.Drawing.Point(186, -1)
        Me.CheckBox_Месяцы.Name = "CheckBox_Месяцы"
        Me.CheckBox_Месяцы.Size = New System.Drawing.Size(67, 17)
        Me.CheckBox_Месяцы.TabIndex = 26
        Me.CheckBox_Месяцы.Text = "Месяцы"
        Me.CheckBox_Месяцы.UseVisualStyleBackColor = False
        '
        'Frm_ReplaysManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1504, 761)
        Me.Controls.Add(Me.Button_NoFilter)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Label_ПоказаноСтрок)
        Me.Controls.Add(Me.Button_Open)
        Me.Controls.Add(Me.Button_Load)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DGV)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1520, 800)
        Me.Name = "Frm_ReplaysManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm_ReplaysManager"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage_MyCollection.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage_Tree.ResumeLayout(False)
        Me.TabPage_ColumnsPrefs.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.TabPage_IndexPrefs.ResumeLayout(False)
        Me.TabPage_IndexPrefs.PerformLayout()
        CType(Me.DGV_Folders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Fafourites.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
