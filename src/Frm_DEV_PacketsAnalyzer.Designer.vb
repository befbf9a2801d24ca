Partial Class Frm_DEV_PacketsAnalyzer
    Inherits System.Windows.Forms.Form

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label_текущийПакет = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_LenCopy = New System.Windows.Forms.Button()
        Me.Button_TypeCopy = New System.Windows.Forms.Button()
        Me.ComboBox_Len = New System.Windows.Forms.ComboBox()
        Me.Label_AboutPackets = New System.Windows.Forms.Label()
        Me.ComboBox_Type = New System.Windows.Forms.ComboBox()
        Me.Button_LenZero = New System.Windows.Forms.Button()
        Me.Button_TypeZero = New System.Windows.Forms.Button()
        Me.Button_ShowPacketsStructure = New System.Windows.Forms.Button()
        Me.Button_beginAgain = New System.Windows.Forms.Button()
        Me.GroupBox_CurrentPacket = New System.Windows.Forms.GroupBox()
        Me.Button_ViewMap = New System.Windows.Forms.Button()
        Me.RTB_текущийПакет = New System.Windows.Forms.RichTextBox()
        Me.Button_ResetPackage = New System.Windows.Forms.Button()
        Me.Label_НомерПакета = New System.Windows.Forms.Label()
        Me.Button_LoadNext = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button_InterpretBlanckAsUInt64 = New System.Windows.Forms.Button()
        Me.Button_InterpretBlanckAsUInt32 = New System.Windows.Forms.Button()
        Me.Button_InterpretBlanckAsUInt16 = New System.Windows.Forms.Button()
        Me.CheckBox_ShowCharsForm = New System.Windows.Forms.CheckBox()
        Me.Button_InterpretBlanckAsDouble = New System.Windows.Forms.Button()
        Me.Button_InterpretBlanckAsInt64 = New System.Windows.Forms.Button()
        Me.Button_InterpretBlanckAsInt32 = New System.Windows.Forms.Button()
        Me.Button_InterpretBlanckAsSingle = New System.Windows.Forms.Button()
        Me.Button_InterpretBlanckAsInt16 = New System.Windows.Forms.Button()
        Me.Button_InterpretBlanckAsByte = New System.Windows.Forms.Button()
        Me.Button_InterpretBlanckAsChar = New System.Windows.Forms.Button()
        Me.Button_InterpretBlanckAsNothing = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button_InterpretOneBlanckAsUInt64 = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsUInt32 = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsUInt16 = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsDouble = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsInt64 = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsInt32 = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsSingle = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsInt16 = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsByte = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsChar = New System.Windows.Forms.Button()
        Me.Button_InterpretOneBlanckAsNothing = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button_LoadBefore = New System.Windows.Forms.Button()
        Me.PictureBox_PacketsMap = New System.Windows.Forms.PictureBox()
        Me.Timer_MapPainter = New System.Windows.Forms.Timer(Me.components)
        Me.BW_MapPainter = New System.ComponentModel.BackgroundWorker()
        Me.Button_АвтоРазмер = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RB_Double = New System.Windows.Forms.RadioButton()
        Me.RB_Single = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Button_GoToSec = New System.Windows.Forms.Button()
        Me.Label_Client = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_BytesSearchOn = New System.Windows.Forms.CheckBox()
        Me.Panel_BytesSearchOn = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.RB_UInt16 = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.RB_Int16 = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.RB_UInt32 = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.RB_UInt64 = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Num_Position = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RB_Byte = New System.Windows.Forms.RadioButton()
        Me.Num_Byte8 = New System.Windows.Forms.NumericUpDown()
        Me.RB_Int32 = New System.Windows.Forms.RadioButton()
        Me.Num_Byte7 = New System.Windows.Forms.NumericUpDown()
        Me.RB_Int64 = New System.Windows.Forms.RadioButton()
        Me.Num_Byte6 = New System.Windows.Forms.NumericUpDown()
        Me.Num_SearchValue = New System.Windows.Forms.NumericUpDown()
        Me.Num_Byte5 = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Num_Byte4 = New System.Windows.Forms.NumericUpDown()
        Me.Label_Hint = New System.Windows.Forms.Label()
        Me.Num_Byte3 = New System.Windows.Forms.NumericUpDown()
        Me.Num_Byte2 = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Num_Byte1 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_GamerSearchOn = New System.Windows.Forms.CheckBox()
        Me.Panel_AdvancedGamerSearch = New System.Windows.Forms.Panel()
        Me.ComboBox_Gamer = New System.Windows.Forms.ComboBox()
        Me.RB_ExcludeGamers = New System.Windows.Forms.RadioButton()
        Me.RB_SuperID = New System.Windows.Forms.RadioButton()
        Me.RB_AnyGamer = New System.Windows.Forms.RadioButton()
        Me.RB_ThisGamer = New System.Windows.Forms.RadioButton()
        Me.RB_ReplayAuthor = New System.Windows.Forms.RadioButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button_Chat = New System.Windows.Forms.Button()
        Me.Button_FirstKill = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel_PacketsMap = New System.Windows.Forms.Panel()
        Me.BW_IndexingGamers = New System.ComponentModel.BackgroundWorker()
        Me.Timer_IndexingGamers = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox_CurrentPacket.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox_PacketsMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Panel_BytesSearchOn.SuspendLayout()
        CType(Me.Num_Position, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Byte8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Byte7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Byte6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_SearchValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Byte5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Byte4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Byte3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Byte2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Byte1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.Panel_AdvancedGamerSearch.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Location = New System.Drawing.Point(917, 0)
        Me.DGV.Name = "DGV"
        Me.DGV.Size = New System.Drawing.Size(547, 1001)
        Me.DGV.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Тип"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Длина"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_текущийПакет
        '
        Me.Label_текущийПакет.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_текущийПакет.AutoSize = True
        Me.Label_текущийПакет.Location = New System.Drawing.Point(6, 89)
        Me.Label_текущийПакет.Name = "Label_текущийПакет"
        Me.Label_текущийПакет.Size = New System.Drawing.Size(156, 13)
        Me.Label_текущийПакет.TabIndex = 5
        Me.Label_текущийПакет.Text = "Номер загруженного пакета:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button_LenCopy)
        Me.GroupBox1.Controls.Add(Me.Button_TypeCopy)
        Me.GroupBox1.Controls.Add(Me.ComboBox_Len)
        Me.GroupBox1.Controls.Add(Me.Label_AboutPackets)
        Me.GroupBox1.Controls.Add(Me.ComboBox_Type)
        Me.GroupBox1.Controls.Add(Me.Button_LenZero)
        Me.GroupBox1.Controls.Add(Me.Button_TypeZero)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(246, 98)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "По номеру/длине пакета"
        '
        'Button_LenCopy
        '
        Me.Button_LenCopy.Location = New System.Drawing.Point(56, 62)
        Me.Button_LenCopy.Name = "Button_LenCopy"
        Me.Button_LenCopy.Size = New System.Drawing.Size(77, 23)
        Me.Button_LenCopy.TabIndex = 25
        Me.Button_LenCopy.Text = "+"
        Me.Button_LenCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_LenCopy.UseVisualStyleBackColor = True
        '
        'Button_TypeCopy
        '
        Me.Button_TypeCopy.Location = New System.Drawing.Point(56, 35)
        Me.Button_TypeCopy.Name = "Button_TypeCopy"
        Me.Button_TypeCopy.Size = New System.Drawing.Size(77, 23)
        Me.Button_TypeCopy.TabIndex = 24
        Me.Button_TypeCopy.Text = "+"
        Me.Button_TypeCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_TypeCopy.UseVisualStyleBackColor = True
        '
        'ComboBox_Len
        '
        Me.ComboBox_Len.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Len.FormattingEnabled = True
        Me.ComboBox_Len.Location = New System.Drawing.Point(139, 63)
        Me.ComboBox_Len.Name = "ComboBox_Len"
        Me.ComboBox_Len.Size = New System.Drawing.Size(49, 21)
        Me.ComboBox_Len.TabIndex = 12
        '
        'Label_AboutPackets
        '
        Me.Label_AboutPackets.Location = New System.Drawing.Point(6, 16)
        Me.Label_AboutPackets.Name = "Label_AboutPackets"
        Me.Label_AboutPackets.Size = New System.Drawing.Size(222, 13)
        Me.Label_AboutPackets.TabIndex = 34
        Me.Label_AboutPackets.Text = "Всего таких пакетов: "
        Me.Label_AboutPackets.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ComboBox_Type
        '
        Me.ComboBox_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Type.FormattingEnabled = True
        Me.ComboBox_Type.Location = New System.Drawing.Point(139, 36)
        Me.ComboBox_Type.Name = "ComboBox_Type"
        Me.ComboBox_Type.Size = New System.Drawing.Size(49, 21)
        Me.ComboBox_Type.TabIndex = 11
        '
        'Button_LenZero
        '
        Me.Button_LenZero.Location = New System.Drawing.Point(194, 62)
        Me.Button_LenZero.Name = "Button_LenZero"
        Me.Button_LenZero.Size = New System.Drawing.Size(33, 23)
        Me.Button_LenZero.TabIndex = 27
        Me.Button_LenZero.Text = "----"
        Me.Button_LenZero.UseVisualStyleBackColor = True
        '
        'Button_TypeZero
        '
        Me.Button_TypeZero.Location = New System.Drawing.Point(194, 35)
        Me.Button_TypeZero.Name = "Button_TypeZero"
        Me.Button_TypeZero.Size = New System.Drawing.Size(33, 23)
        Me.Button_TypeZero.TabIndex = 26
        Me.Button_TypeZero.Text = "----"
        Me.Button_TypeZero.UseVisualStyleBackColor = True
        '
        'Button_ShowPacketsStructure
        '
        Me.Button_ShowPacketsStructure.Location = New System.Drawing.Point(34, 40)
        Me.Button_ShowPacketsStructure.Name = "Button_ShowPacketsStructure"
        Me.Button_ShowPacketsStructure.Size = New System.Drawing.Size(179, 22)
        Me.Button_ShowPacketsStructure.TabIndex = 35
        Me.Button_ShowPacketsStructure.Text = "Показать структуру пакетов"
        Me.Button_ShowPacketsStructure.UseVisualStyleBackColor = True
        '
        'Button_beginAgain
        '
        Me.Button_beginAgain.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_beginAgain.Location = New System.Drawing.Point(100, 14)
        Me.Button_beginAgain.Name = "Button_beginAgain"
        Me.Button_beginAgain.Size = New System.Drawing.Size(129, 34)
        Me.Button_beginAgain.TabIndex = 9
        Me.Button_beginAgain.Text = "К первому такому пакету" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Button_beginAgain.UseVisualStyleBackColor = True
        '
        'GroupBox_CurrentPacket
        '
        Me.GroupBox_CurrentPacket.Controls.Add(Me.Button_ViewMap)
        Me.GroupBox_CurrentPacket.Controls.Add(Me.RTB_текущийПакет)
        Me.GroupBox_CurrentPacket.Controls.Add(Me.Label_текущийПакет)
        Me.GroupBox_CurrentPacket.Controls.Add(Me.Button_ResetPackage)
        Me.GroupBox_CurrentPacket.Controls.Add(Me.Label_НомерПакета)
        Me.GroupBox_CurrentPacket.Location = New System.Drawing.Point(7, 194)
        Me.GroupBox_CurrentPacket.Name = "GroupBox_CurrentPacket"
        Me.GroupBox_CurrentPacket.Size = New System.Drawing.Size(246, 214)
        Me.GroupBox_CurrentPacket.TabIndex = 7
        Me.GroupBox_CurrentPacket.TabStop = False
        Me.GroupBox_CurrentPacket.Text = "Текущий пакет"
        '
        'Button_ViewMap
        '
        Me.Button_ViewMap.Location = New System.Drawing.Point(5, 19)
        Me.Button_ViewMap.Name = "Button_ViewMap"
        Me.Button_ViewMap.Size = New System.Drawing.Size(61, 22)
        Me.Button_ViewMap.TabIndex = 11
        Me.Button_ViewMap.Text = "save map"
        Me.Button_ViewMap.UseVisualStyleBackColor = True
        Me.Button_ViewMap.Visible = False
        '
        'RTB_текущийПакет
        '
        Me.RTB_текущийПакет.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RTB_текущийПакет.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RTB_текущийПакет.Location = New System.Drawing.Point(6, 50)
        Me.RTB_текущийПакет.Name = "RTB_текущийПакет"
        Me.RTB_текущийПакет.ReadOnly = True
        Me.RTB_текущийПакет.Size = New System.Drawing.Size(233, 158)
        Me.RTB_текущийПакет.TabIndex = 12
        Me.RTB_текущийПакет.Text = ""
        '
        'Button_ResetPackage
        '
        Me.Button_ResetPackage.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button_ResetPackage.BackgroundImage = My.Resources.Resources.ReNew
        Me.Button_ResetPackage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_ResetPackage.Location = New System.Drawing.Point(206, 9)
        Me.Button_ResetPackage.Name = "Button_ResetPackage"
        Me.Button_ResetPackage.Size = New System.Drawing.Size(33, 30)
        Me.Button_ResetPackage.TabIndex = 10
        Me.Button_ResetPackage.UseVisualStyleBackColor = True
        '
        'Label_НомерПакета
        '
        Me.Label_НомерПакета.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label_НомерПакета.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_НомерПакета.Location = New System.Drawing.Point(11, 18)
        Me.Label_НомерПакета.Name = "Label_НомерПакета"
        Me.Label_НомерПакета.Size = New System.Drawing.Size(223, 29)
        Me.Label_НомерПакета.TabIndex = 11
        Me.Label_НомерПакета.Text = "8-100 (108)"
        Me.Label_НомерПакета.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_LoadNext
        '
        Me.Button_LoadNext.Location = New System.Drawing.Point(54, 19)
        Me.Button_LoadNext.Name = "Button_LoadNext"
        Me.Button_LoadNext.Size = New System.Drawing.Size(40, 26)
        Me.Button_LoadNext.TabIndex = 8
        Me.Button_LoadNext.Text = "---->"
        Me.Button_LoadNext.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsUInt64)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsUInt32)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsUInt16)
        Me.GroupBox3.Controls.Add(Me.CheckBox_ShowCharsForm)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsDouble)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsInt64)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsInt32)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsSingle)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsInt16)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsByte)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsChar)
        Me.GroupBox3.Controls.Add(Me.Button_InterpretBlanckAsNothing)
        Me.GroupBox3.Location = New System.Drawing.Point(1468, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(73, 457)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Все пустые значения как"
        '
        'Button_InterpretBlanckAsUInt64
        '
        Me.Button_InterpretBlanckAsUInt64.Location = New System.Drawing.Point(10, 288)
        Me.Button_InterpretBlanckAsUInt64.Name = "Button_InterpretBlanckAsUInt64"
        Me.Button_InterpretBlanckAsUInt64.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretBlanckAsUInt64.TabIndex = 27
        Me.Button_InterpretBlanckAsUInt64.Text = "UInt64"
        Me.Button_InterpretBlanckAsUInt64.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsUInt32
        '
        Me.Button_InterpretBlanckAsUInt32.Location = New System.Drawing.Point(10, 258)
        Me.Button_InterpretBlanckAsUInt32.Name = "Button_InterpretBlanckAsUInt32"
        Me.Button_InterpretBlanckAsUInt32.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretBlanckAsUInt32.TabIndex = 26
        Me.Button_InterpretBlanckAsUInt32.Text = "UInt32"
        Me.Button_InterpretBlanckAsUInt32.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsUInt16
        '
        Me.Button_InterpretBlanckAsUInt16.Location = New System.Drawing.Point(10, 228)
        Me.Button_InterpretBlanckAsUInt16.Name = "Button_InterpretBlanckAsUInt16"
        Me.Button_InterpretBlanckAsUInt16.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretBlanckAsUInt16.TabIndex = 25
        Me.Button_InterpretBlanckAsUInt16.Text = "UInt16"
        Me.Button_InterpretBlanckAsUInt16.UseVisualStyleBackColor = True
        '
        'CheckBox_ShowCharsForm
        '
        Me.CheckBox_ShowCharsForm.AutoSize = True
        Me.CheckBox_ShowCharsForm.Location = New System.Drawing.Point(4, 422)
        Me.CheckBox_ShowCharsForm.Name = "CheckBox_ShowCharsForm"
        Me.CheckBox_ShowCharsForm.Size = New System.Drawing.Size(68, 17)
        Me.CheckBox_ShowCharsForm.TabIndex = 22
        Me.CheckBox_ShowCharsForm.Text = "Строкой"
        Me.CheckBox_ShowCharsForm.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsDouble
        '
        Me.Button_InterpretBlanckAsDouble.Location = New System.Drawing.Point(10, 356)
        Me.Button_InterpretBlanckAsDouble.Name = "Button_InterpretBlanckAsDouble"
        Me.Button_InterpretBlanckAsDouble.Size = New System.Drawing.Size(52, 26)
        Me.Button_InterpretBlanckAsDouble.TabIndex = 21
        Me.Button_InterpretBlanckAsDouble.Text = "Double"
        Me.Button_InterpretBlanckAsDouble.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsInt64
        '
        Me.Button_InterpretBlanckAsInt64.Location = New System.Drawing.Point(10, 190)
        Me.Button_InterpretBlanckAsInt64.Name = "Button_InterpretBlanckAsInt64"
        Me.Button_InterpretBlanckAsInt64.Size = New System.Drawing.Size(52, 26)
        Me.Button_InterpretBlanckAsInt64.TabIndex = 19
        Me.Button_InterpretBlanckAsInt64.Text = "Int64"
        Me.Button_InterpretBlanckAsInt64.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsInt32
        '
        Me.Button_InterpretBlanckAsInt32.Location = New System.Drawing.Point(10, 160)
        Me.Button_InterpretBlanckAsInt32.Name = "Button_InterpretBlanckAsInt32"
        Me.Button_InterpretBlanckAsInt32.Size = New System.Drawing.Size(52, 26)
        Me.Button_InterpretBlanckAsInt32.TabIndex = 18
        Me.Button_InterpretBlanckAsInt32.Text = "Int32"
        Me.Button_InterpretBlanckAsInt32.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsSingle
        '
        Me.Button_InterpretBlanckAsSingle.Location = New System.Drawing.Point(10, 326)
        Me.Button_InterpretBlanckAsSingle.Name = "Button_InterpretBlanckAsSingle"
        Me.Button_InterpretBlanckAsSingle.Size = New System.Drawing.Size(52, 26)
        Me.Button_InterpretBlanckAsSingle.TabIndex = 20
        Me.Button_InterpretBlanckAsSingle.Text = "Single"
        Me.Button_InterpretBlanckAsSingle.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsInt16
        '
        Me.Button_InterpretBlanckAsInt16.Location = New System.Drawing.Point(10, 130)
        Me.Button_InterpretBlanckAsInt16.Name = "Button_InterpretBlanckAsInt16"
        Me.Button_InterpretBlanckAsInt16.Size = New System.Drawing.Size(52, 26)
        Me.Button_InterpretBlanckAsInt16.TabIndex = 17
        Me.Button_InterpretBlanckAsInt16.Text = "Int16"
        Me.Button_InterpretBlanckAsInt16.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsByte
        '
        Me.Button_InterpretBlanckAsByte.Location = New System.Drawing.Point(10, 92)
        Me.Button_InterpretBlanckAsByte.Name = "Button_InterpretBlanckAsByte"
        Me.Button_InterpretBlanckAsByte.Size = New System.Drawing.Size(52, 26)
        Me.Button_InterpretBlanckAsByte.TabIndex = 16
        Me.Button_InterpretBlanckAsByte.Text = "Byte"
        Me.Button_InterpretBlanckAsByte.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsChar
        '
        Me.Button_InterpretBlanckAsChar.Location = New System.Drawing.Point(10, 394)
        Me.Button_InterpretBlanckAsChar.Name = "Button_InterpretBlanckAsChar"
        Me.Button_InterpretBlanckAsChar.Size = New System.Drawing.Size(52, 26)
        Me.Button_InterpretBlanckAsChar.TabIndex = 15
        Me.Button_InterpretBlanckAsChar.Text = "Char"
        Me.Button_InterpretBlanckAsChar.UseVisualStyleBackColor = True
        '
        'Button_InterpretBlanckAsNothing
        '
        Me.Button_InterpretBlanckAsNothing.Location = New System.Drawing.Point(10, 60)
        Me.Button_InterpretBlanckAsNothing.Name = "Button_InterpretBlanckAsNothing"
        Me.Button_InterpretBlanckAsNothing.Size = New System.Drawing.Size(52, 26)
        Me.Button_InterpretBlanckAsNothing.TabIndex = 14
        Me.Button_InterpretBlanckAsNothing.Text = "----"
        Me.Button_InterpretBlanckAsNothing.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.Honeydew
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsUInt64)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsUInt32)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsUInt16)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsDouble)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsInt64)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsInt32)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsSingle)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsInt16)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsByte)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsChar)
        Me.GroupBox4.Controls.Add(Me.Button_InterpretOneBlanckAsNothing)
        Me.GroupBox4.Location = New System.Drawing.Point(1468, 466)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(73, 427)
        Me.GroupBox4.TabIndex = 22
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Текущую строку как"
        '
        'Button_InterpretOneBlanckAsUInt64
        '
        Me.Button_InterpretOneBlanckAsUInt64.Location = New System.Drawing.Point(11, 285)
        Me.Button_InterpretOneBlanckAsUInt64.Name = "Button_InterpretOneBlanckAsUInt64"
        Me.Button_InterpretOneBlanckAsUInt64.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsUInt64.TabIndex = 24
        Me.Button_InterpretOneBlanckAsUInt64.Text = "UInt64"
        Me.Button_InterpretOneBlanckAsUInt64.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsUInt32
        '
        Me.Button_InterpretOneBlanckAsUInt32.Location = New System.Drawing.Point(11, 255)
        Me.Button_InterpretOneBlanckAsUInt32.Name = "Button_InterpretOneBlanckAsUInt32"
        Me.Button_InterpretOneBlanckAsUInt32.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsUInt32.TabIndex = 23
        Me.Button_InterpretOneBlanckAsUInt32.Text = "UInt32"
        Me.Button_InterpretOneBlanckAsUInt32.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsUInt16
        '
        Me.Button_InterpretOneBlanckAsUInt16.Location = New System.Drawing.Point(11, 225)
        Me.Button_InterpretOneBlanckAsUInt16.Name = "Button_InterpretOneBlanckAsUInt16"
        Me.Button_InterpretOneBlanckAsUInt16.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsUInt16.TabIndex = 22
        Me.Button_InterpretOneBlanckAsUInt16.Text = "UInt16"
        Me.Button_InterpretOneBlanckAsUInt16.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsDouble
        '
        Me.Button_InterpretOneBlanckAsDouble.Location = New System.Drawing.Point(11, 353)
        Me.Button_InterpretOneBlanckAsDouble.Name = "Button_InterpretOneBlanckAsDouble"
        Me.Button_InterpretOneBlanckAsDouble.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsDouble.TabIndex = 21
        Me.Button_InterpretOneBlanckAsDouble.Text = "Double"
        Me.Button_InterpretOneBlanckAsDouble.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsInt64
        '
        Me.Button_InterpretOneBlanckAsInt64.Location = New System.Drawing.Point(11, 187)
        Me.Button_InterpretOneBlanckAsInt64.Name = "Button_InterpretOneBlanckAsInt64"
        Me.Button_InterpretOneBlanckAsInt64.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsInt64.TabIndex = 19
        Me.Button_InterpretOneBlanckAsInt64.Text = "Int64"
        Me.Button_InterpretOneBlanckAsInt64.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsInt32
        '
        Me.Button_InterpretOneBlanckAsInt32.Location = New System.Drawing.Point(11, 157)
        Me.Button_InterpretOneBlanckAsInt32.Name = "Button_InterpretOneBlanckAsInt32"
        Me.Button_InterpretOneBlanckAsInt32.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsInt32.TabIndex = 18
        Me.Button_InterpretOneBlanckAsInt32.Text = "Int32"
        Me.Button_InterpretOneBlanckAsInt32.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsSingle
        '
        Me.Button_InterpretOneBlanckAsSingle.Location = New System.Drawing.Point(11, 323)
        Me.Button_InterpretOneBlanckAsSingle.Name = "Button_InterpretOneBlanckAsSingle"
        Me.Button_InterpretOneBlanckAsSingle.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsSingle.TabIndex = 20
        Me.Button_InterpretOneBlanckAsSingle.Text = "Single"
        Me.Button_InterpretOneBlanckAsSingle.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsInt16
        '
        Me.Button_InterpretOneBlanckAsInt16.Location = New System.Drawing.Point(11, 127)
        Me.Button_InterpretOneBlanckAsInt16.Name = "Button_InterpretOneBlanckAsInt16"
        Me.Button_InterpretOneBlanckAsInt16.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsInt16.TabIndex = 17
        Me.Button_InterpretOneBlanckAsInt16.Text = "Int16"
        Me.Button_InterpretOneBlanckAsInt16.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsByte
        '
        Me.Button_InterpretOneBlanckAsByte.Location = New System.Drawing.Point(11, 89)
        Me.Button_InterpretOneBlanckAsByte.Name = "Button_InterpretOneBlanckAsByte"
        Me.Button_InterpretOneBlanckAsByte.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsByte.TabIndex = 16
        Me.Button_InterpretOneBlanckAsByte.Text = "Byte"
        Me.Button_InterpretOneBlanckAsByte.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsChar
        '
        Me.Button_InterpretOneBlanckAsChar.Location = New System.Drawing.Point(11, 391)
        Me.Button_InterpretOneBlanckAsChar.Name = "Button_InterpretOneBlanckAsChar"
        Me.Button_InterpretOneBlanckAsChar.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsChar.TabIndex = 15
        Me.Button_InterpretOneBlanckAsChar.Text = "Char"
        Me.Button_InterpretOneBlanckAsChar.UseVisualStyleBackColor = True
        '
        'Button_InterpretOneBlanckAsNothing
        '
        Me.Button_InterpretOneBlanckAsNothing.Location = New System.Drawing.Point(11, 57)
        Me.Button_InterpretOneBlanckAsNothing.Name = "Button_InterpretOneBlanckAsNothing"
        Me.Button_InterpretOneBlanckAsNothing.Size = New System.Drawing.Size(51, 26)
        Me.Button_InterpretOneBlanckAsNothing.TabIndex = 14
        Me.Button_InterpretOneBlanckAsNothing.Text = "----"
        Me.Button_InterpretOneBlanckAsNothing.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button_beginAgain)
        Me.GroupBox5.Controls.Add(Me.Button_LoadBefore)
        Me.GroupBox5.Controls.Add(Me.Button_LoadNext)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 97)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(236, 54)
        Me.GroupBox5.TabIndex = 23
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Сменить пакет"
        '
        'Button_LoadBefore
        '
        Me.Button_LoadBefore.Location = New System.Drawing.Point(9, 19)
        Me.Button_LoadBefore.Name = "Button_LoadBefore"
        Me.Button_LoadBefore.Size = New System.Drawing.Size(40, 26)
        Me.Button_LoadBefore.TabIndex = 9
        Me.Button_LoadBefore.Text = "<----"
        Me.Button_LoadBefore.UseVisualStyleBackColor = True
        '
        'PictureBox_PacketsMap
        '
        Me.PictureBox_PacketsMap.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox_PacketsMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_PacketsMap.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_PacketsMap.Name = "PictureBox_PacketsMap"
        Me.PictureBox_PacketsMap.Size = New System.Drawing.Size(650, 1010)
        Me.PictureBox_PacketsMap.TabIndex = 24
        Me.PictureBox_PacketsMap.TabStop = False
        '
        'Timer_MapPainter
        '
        Me.Timer_MapPainter.Enabled = True
        '
        'Button_АвтоРазмер
        '
        Me.Button_АвтоРазмер.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button_АвтоРазмер.Location = New System.Drawing.Point(9, 3)
        Me.Button_АвтоРазмер.Name = "Button_АвтоРазмер"
        Me.Button_АвтоРазмер.Size = New System.Drawing.Size(55, 21)
        Me.Button_АвтоРазмер.TabIndex = 25
        Me.Button_АвтоРазмер.Text = "autosize"
        Me.Button_АвтоРазмер.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.Controls.Add(Me.RB_Double)
        Me.Panel1.Controls.Add(Me.RB_Single)
        Me.Panel1.Location = New System.Drawing.Point(145, 285)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(146, 215)
        Me.Panel1.TabIndex = 26
        Me.Panel1.Visible = False
        '
        'RB_Double
        '
        Me.RB_Double.AutoSize = True
        Me.RB_Double.Location = New System.Drawing.Point(358, 827)
        Me.RB_Double.Name = "RB_Double"
        Me.RB_Double.Size = New System.Drawing.Size(59, 17)
        Me.RB_Double.TabIndex = 40
        Me.RB_Double.TabStop = True
        Me.RB_Double.Text = "Double"
        Me.RB_Double.UseVisualStyleBackColor = True
        Me.RB_Double.Visible = False
        '
        'RB_Single
        '
        Me.RB_Single.AutoSize = True
        Me.RB_Single.Location = New System.Drawing.Point(297, 827)
        Me.RB_Single.Name = "RB_Single"
        Me.RB_Single.Size = New System.Drawing.Size(54, 17)
        Me.RB_Single.TabIndex = 39
        Me.RB_Single.TabStop = True
        Me.RB_Single.Text = "Single"
        Me.RB_Single.UseVisualStyleBackColor = True
        Me.RB_Single.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.GroupBox_CurrentPacket)
        Me.Panel2.Controls.Add(Me.GroupBox6)
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Controls.Add(Me.Button_АвтоРазмер)
        Me.Panel2.Location = New System.Drawing.Point(651, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(260, 1001)
        Me.Panel2.TabIndex = 27
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox6.Controls.Add(Me.GroupBox5)
        Me.GroupBox6.Controls.Add(Me.Button_ShowPacketsStructure)
        Me.GroupBox6.Controls.Add(Me.Button_GoToSec)
        Me.GroupBox6.Controls.Add(Me.Label_Client)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 30)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(245, 158)
        Me.GroupBox6.TabIndex = 13
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Текущий реплей"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(117, 69)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(46, 20)
        Me.NumericUpDown1.TabIndex = 28
        Me.NumericUpDown1.TabStop = False
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown1.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'Button_GoToSec
        '
        Me.Button_GoToSec.Location = New System.Drawing.Point(18, 68)
        Me.Button_GoToSec.Name = "Button_GoToSec"
        Me.Button_GoToSec.Size = New System.Drawing.Size(210, 22)
        Me.Button_GoToSec.TabIndex = 29
        Me.Button_GoToSec.Text = "Перейти к этой                     секунде"
        Me.Button_GoToSec.UseVisualStyleBackColor = True
        '
        'Label_Client
        '
        Me.Label_Client.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_Client.ForeColor = System.Drawing.Color.Blue
        Me.Label_Client.Location = New System.Drawing.Point(9, 15)
        Me.Label_Client.Name = "Label_Client"
        Me.Label_Client.Size = New System.Drawing.Size(228, 21)
        Me.Label_Client.TabIndex = 29
        Me.Label_Client.Text = "Версия клиента"
        Me.Label_Client.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 415)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(260, 571)
        Me.TabControl1.TabIndex = 33
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(252, 545)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Фильтры"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CheckBox_BytesSearchOn)
        Me.GroupBox7.Controls.Add(Me.Panel_BytesSearchOn)
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.Num_Byte1)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 277)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(246, 216)
        Me.GroupBox7.TabIndex = 13
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "По значению байтов"
        '
        'CheckBox_BytesSearchOn
        '
        Me.CheckBox_BytesSearchOn.AutoSize = True
        Me.CheckBox_BytesSearchOn.Location = New System.Drawing.Point(83, 17)
        Me.CheckBox_BytesSearchOn.Name = "CheckBox_BytesSearchOn"
        Me.CheckBox_BytesSearchOn.Size = New System.Drawing.Size(75, 17)
        Me.CheckBox_BytesSearchOn.TabIndex = 55
        Me.CheckBox_BytesSearchOn.Text = "Включить"
        Me.CheckBox_BytesSearchOn.UseVisualStyleBackColor = True
        '
        'Panel_BytesSearchOn
        '
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label10)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label3)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label11)
        Me.Panel_BytesSearchOn.Controls.Add(Me.RB_UInt16)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label12)
        Me.Panel_BytesSearchOn.Controls.Add(Me.RB_Int16)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label13)
        Me.Panel_BytesSearchOn.Controls.Add(Me.RB_UInt32)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label9)
        Me.Panel_BytesSearchOn.Controls.Add(Me.RB_UInt64)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label8)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Num_Position)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label7)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label4)
        Me.Panel_BytesSearchOn.Controls.Add(Me.RB_Byte)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Num_Byte8)
        Me.Panel_BytesSearchOn.Controls.Add(Me.RB_Int32)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Num_Byte7)
        Me.Panel_BytesSearchOn.Controls.Add(Me.RB_Int64)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Num_Byte6)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Num_SearchValue)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Num_Byte5)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label5)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Num_Byte4)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label_Hint)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Num_Byte3)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Num_Byte2)
        Me.Panel_BytesSearchOn.Controls.Add(Me.Label14)
        Me.Panel_BytesSearchOn.Location = New System.Drawing.Point(5, 36)
        Me.Panel_BytesSearchOn.Name = "Panel_BytesSearchOn"
        Me.Panel_BytesSearchOn.Size = New System.Drawing.Size(239, 175)
        Me.Panel_BytesSearchOn.TabIndex = 41
        Me.Panel_BytesSearchOn.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.Location = New System.Drawing.Point(182, 130)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(10, 12)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "8"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 26)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Номер позиции" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "первого байта"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label11.Location = New System.Drawing.Point(182, 108)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(10, 12)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "7"
        '
        'RB_UInt16
        '
        Me.RB_UInt16.AutoSize = True
        Me.RB_UInt16.Location = New System.Drawing.Point(52, 55)
        Me.RB_UInt16.Name = "RB_UInt16"
        Me.RB_UInt16.Size = New System.Drawing.Size(57, 17)
        Me.RB_UInt16.TabIndex = 42
        Me.RB_UInt16.Text = "UInt16"
        Me.RB_UInt16.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.Location = New System.Drawing.Point(182, 87)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(10, 12)
        Me.Label12.TabIndex = 59
        Me.Label12.Text = "6"
        '
        'RB_Int16
        '
        Me.RB_Int16.AutoSize = True
        Me.RB_Int16.Location = New System.Drawing.Point(118, 55)
        Me.RB_Int16.Name = "RB_Int16"
        Me.RB_Int16.Size = New System.Drawing.Size(49, 17)
        Me.RB_Int16.TabIndex = 36
        Me.RB_Int16.Text = "Int16"
        Me.RB_Int16.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label13.Location = New System.Drawing.Point(182, 67)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(10, 12)
        Me.Label13.TabIndex = 58
        Me.Label13.Text = "5"
        '
        'RB_UInt32
        '
        Me.RB_UInt32.AutoSize = True
        Me.RB_UInt32.Location = New System.Drawing.Point(52, 77)
        Me.RB_UInt32.Name = "RB_UInt32"
        Me.RB_UInt32.Size = New System.Drawing.Size(57, 17)
        Me.RB_UInt32.TabIndex = 43
        Me.RB_UInt32.Text = "UInt32"
        Me.RB_UInt32.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.Location = New System.Drawing.Point(182, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(10, 12)
        Me.Label9.TabIndex = 57
        Me.Label9.Text = "4"
        '
        'RB_UInt64
        '
        Me.RB_UInt64.AutoSize = True
        Me.RB_UInt64.Location = New System.Drawing.Point(52, 99)
        Me.RB_UInt64.Name = "RB_UInt64"
        Me.RB_UInt64.Size = New System.Drawing.Size(57, 17)
        Me.RB_UInt64.TabIndex = 44
        Me.RB_UInt64.Text = "UInt64"
        Me.RB_UInt64.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label8.Location = New System.Drawing.Point(182, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(10, 12)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "3"
        '
        'Num_Position
        '
        Me.Num_Position.Location = New System.Drawing.Point(98, 7)
        Me.Num_Position.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.Num_Position.Name = "Num_Position"
        Me.Num_Position.Size = New System.Drawing.Size(51, 20)
        Me.Num_Position.TabIndex = 29
        Me.Num_Position.TabStop = False
        Me.Num_Position.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Num_Position.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.Location = New System.Drawing.Point(182, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(10, 12)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "Тип значения"
        '
        'RB_Byte
        '
        Me.RB_Byte.AutoSize = True
        Me.RB_Byte.Location = New System.Drawing.Point(118, 33)
        Me.RB_Byte.Name = "RB_Byte"
        Me.RB_Byte.Size = New System.Drawing.Size(46, 17)
        Me.RB_Byte.TabIndex = 35
        Me.RB_Byte.Text = "Byte"
        Me.RB_Byte.UseVisualStyleBackColor = True
        '
        'Num_Byte8
        '
        Me.Num_Byte8.Location = New System.Drawing.Point(196, 127)
        Me.Num_Byte8.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.Num_Byte8.Name = "Num_Byte8"
        Me.Num_Byte8.Size = New System.Drawing.Size(38, 20)
        Me.Num_Byte8.TabIndex = 53
        Me.Num_Byte8.TabStop = False
        Me.Num_Byte8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RB_Int32
        '
        Me.RB_Int32.AutoSize = True
        Me.RB_Int32.Checked = True
        Me.RB_Int32.Location = New System.Drawing.Point(118, 77)
        Me.RB_Int32.Name = "RB_Int32"
        Me.RB_Int32.Size = New System.Drawing.Size(49, 17)
        Me.RB_Int32.TabIndex = 37
        Me.RB_Int32.TabStop = True
        Me.RB_Int32.Text = "Int32"
        Me.RB_Int32.UseVisualStyleBackColor = True
        '
        'Num_Byte7
        '
        Me.Num_Byte7.Location = New System.Drawing.Point(196, 106)
        Me.Num_Byte7.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.Num_Byte7.Name = "Num_Byte7"
        Me.Num_Byte7.Size = New System.Drawing.Size(38, 20)
        Me.Num_Byte7.TabIndex = 52
        Me.Num_Byte7.TabStop = False
        Me.Num_Byte7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RB_Int64
        '
        Me.RB_Int64.AutoSize = True
        Me.RB_Int64.Location = New System.Drawing.Point(118, 99)
        Me.RB_Int64.Name = "RB_Int64"
        Me.RB_Int64.Size = New System.Drawing.Size(49, 17)
        Me.RB_Int64.TabIndex = 38
        Me.RB_Int64.Text = "Int64"
        Me.RB_Int64.UseVisualStyleBackColor = True
        '
        'Num_Byte6
        '
        Me.Num_Byte6.Location = New System.Drawing.Point(196, 85)
        Me.Num_Byte6.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.Num_Byte6.Name = "Num_Byte6"
        Me.Num_Byte6.Size = New System.Drawing.Size(38, 20)
        Me.Num_Byte6.TabIndex = 51
        Me.Num_Byte6.TabStop = False
        Me.Num_Byte6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Num_SearchValue
        '
        Me.Num_SearchValue.Location = New System.Drawing.Point(65, 152)
        Me.Num_SearchValue.Maximum = New Decimal(New Integer() {-1, 2147483647, 0, 0})
        Me.Num_SearchValue.Minimum = New Decimal(New Integer() {-1, 2147483647, 0, -2147483648})
        Me.Num_SearchValue.Name = "Num_SearchValue"
        Me.Num_SearchValue.Size = New System.Drawing.Size(169, 20)
        Me.Num_SearchValue.TabIndex = 41
        Me.Num_SearchValue.TabStop = False
        Me.Num_SearchValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Num_SearchValue.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Num_Byte5
        '
        Me.Num_Byte5.Location = New System.Drawing.Point(196, 64)
        Me.Num_Byte5.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.Num_Byte5.Name = "Num_Byte5"
        Me.Num_Byte5.Size = New System.Drawing.Size(38, 20)
        Me.Num_Byte5.TabIndex = 50
        Me.Num_Byte5.TabStop = False
        Me.Num_Byte5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Значение"
        '
        'Num_Byte4
        '
        Me.Num_Byte4.Location = New System.Drawing.Point(196, 43)
        Me.Num_Byte4.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.Num_Byte4.Name = "Num_Byte4"
        Me.Num_Byte4.Size = New System.Drawing.Size(38, 20)
        Me.Num_Byte4.TabIndex = 49
        Me.Num_Byte4.TabStop = False
        Me.Num_Byte4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label_Hint
        '
        Me.Label_Hint.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_Hint.Location = New System.Drawing.Point(33, 119)
        Me.Label_Hint.Name = "Label_Hint"
        Me.Label_Hint.Size = New System.Drawing.Size(138, 28)
        Me.Label_Hint.TabIndex = 36
        Me.Label_Hint.Text = "Min:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Max:"
        Me.Label_Hint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Num_Byte3
        '
        Me.Num_Byte3.Location = New System.Drawing.Point(196, 22)
        Me.Num_Byte3.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.Num_Byte3.Name = "Num_Byte3"
        Me.Num_Byte3.Size = New System.Drawing.Size(38, 20)
        Me.Num_Byte3.TabIndex = 48
        Me.Num_Byte3.TabStop = False
        Me.Num_Byte3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Num_Byte2
        '
        Me.Num_Byte2.Location = New System.Drawing.Point(196, 1)
        Me.Num_Byte2.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.Num_Byte2.Name = "Num_Byte2"
        Me.Num_Byte2.Size = New System.Drawing.Size(38, 20)
        Me.Num_Byte2.TabIndex = 47
        Me.Num_Byte2.TabStop = False
        Me.Num_Byte2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label14.Location = New System.Drawing.Point(5, 119)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 28)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Min:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Max:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label6.Location = New System.Drawing.Point(187, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(10, 12)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "1"
        Me.Label6.Visible = False
        '
        'Num_Byte1
        '
        Me.Num_Byte1.Location = New System.Drawing.Point(201, 15)
        Me.Num_Byte1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.Num_Byte1.Name = "Num_Byte1"
        Me.Num_Byte1.Size = New System.Drawing.Size(38, 20)
        Me.Num_Byte1.TabIndex = 46
        Me.Num_Byte1.TabStop = False
        Me.Num_Byte1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Num_Byte1.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox_GamerSearchOn)
        Me.GroupBox2.Controls.Add(Me.Panel_AdvancedGamerSearch)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 112)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(246, 158)
        Me.GroupBox2.TabIndex = 36
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "По игрокам"
        '
        'CheckBox_GamerSearchOn
        '
        Me.CheckBox_GamerSearchOn.AutoSize = True
        Me.CheckBox_GamerSearchOn.Location = New System.Drawing.Point(83, 17)
        Me.CheckBox_GamerSearchOn.Name = "CheckBox_GamerSearchOn"
        Me.CheckBox_GamerSearchOn.Size = New System.Drawing.Size(75, 17)
        Me.CheckBox_GamerSearchOn.TabIndex = 56
        Me.CheckBox_GamerSearchOn.Text = "Включить"
        Me.CheckBox_GamerSearchOn.UseVisualStyleBackColor = True
        '
        'Panel_AdvancedGamerSearch
        '
        Me.Panel_AdvancedGamerSearch.Controls.Add(Me.ComboBox_Gamer)
        Me.Panel_AdvancedGamerSearch.Controls.Add(Me.RB_ExcludeGamers)
        Me.Panel_AdvancedGamerSearch.Controls.Add(Me.RB_SuperID)
        Me.Panel_AdvancedGamerSearch.Controls.Add(Me.RB_AnyGamer)
        Me.Panel_AdvancedGamerSearch.Controls.Add(Me.RB_ThisGamer)
        Me.Panel_AdvancedGamerSearch.Controls.Add(Me.RB_ReplayAuthor)
        Me.Panel_AdvancedGamerSearch.Location = New System.Drawing.Point(3, 39)
        Me.Panel_AdvancedGamerSearch.Name = "Panel_AdvancedGamerSearch"
        Me.Panel_AdvancedGamerSearch.Size = New System.Drawing.Size(243, 112)
        Me.Panel_AdvancedGamerSearch.TabIndex = 3
        Me.Panel_AdvancedGamerSearch.Visible = False
        '
        'ComboBox_Gamer
        '
        Me.ComboBox_Gamer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Gamer.Enabled = False
        Me.ComboBox_Gamer.FormattingEnabled = True
        Me.ComboBox_Gamer.Location = New System.Drawing.Point(5, 82)
        Me.ComboBox_Gamer.MinimumSize = New System.Drawing.Size(197, 0)
        Me.ComboBox_Gamer.Name = "ComboBox_Gamer"
        Me.ComboBox_Gamer.Size = New System.Drawing.Size(232, 21)
        Me.ComboBox_Gamer.TabIndex = 9
        '
        'RB_ExcludeGamers
        '
        Me.RB_ExcludeGamers.AutoSize = True
        Me.RB_ExcludeGamers.Location = New System.Drawing.Point(18, 43)
        Me.RB_ExcludeGamers.Name = "RB_ExcludeGamers"
        Me.RB_ExcludeGamers.Size = New System.Drawing.Size(154, 17)
        Me.RB_ExcludeGamers.TabIndex = 8
        Me.RB_ExcludeGamers.Text = "Исключая любого игрока"
        Me.RB_ExcludeGamers.UseVisualStyleBackColor = True
        '
        'RB_SuperID
        '
        Me.RB_SuperID.AutoSize = True
        Me.RB_SuperID.Location = New System.Drawing.Point(140, 3)
        Me.RB_SuperID.Name = "RB_SuperID"
        Me.RB_SuperID.Size = New System.Drawing.Size(67, 17)
        Me.RB_SuperID.TabIndex = 7
        Me.RB_SuperID.Text = "Super ID"
        Me.RB_SuperID.UseVisualStyleBackColor = True
        '
        'RB_AnyGamer
        '
        Me.RB_AnyGamer.AutoSize = True
        Me.RB_AnyGamer.Location = New System.Drawing.Point(18, 23)
        Me.RB_AnyGamer.Name = "RB_AnyGamer"
        Me.RB_AnyGamer.Size = New System.Drawing.Size(118, 17)
        Me.RB_AnyGamer.TabIndex = 6
        Me.RB_AnyGamer.Text = "Любой из игроков"
        Me.RB_AnyGamer.UseVisualStyleBackColor = True
        '
        'RB_ThisGamer
        '
        Me.RB_ThisGamer.AutoSize = True
        Me.RB_ThisGamer.Location = New System.Drawing.Point(18, 63)
        Me.RB_ThisGamer.Name = "RB_ThisGamer"
        Me.RB_ThisGamer.Size = New System.Drawing.Size(83, 17)
        Me.RB_ThisGamer.TabIndex = 5
        Me.RB_ThisGamer.Text = "Этот игрок:"
        Me.RB_ThisGamer.UseVisualStyleBackColor = True
        '
        'RB_ReplayAuthor
        '
        Me.RB_ReplayAuthor.AutoSize = True
        Me.RB_ReplayAuthor.Checked = True
        Me.RB_ReplayAuthor.Location = New System.Drawing.Point(18, 3)
        Me.RB_ReplayAuthor.Name = "RB_ReplayAuthor"
        Me.RB_ReplayAuthor.Size = New System.Drawing.Size(94, 17)
        Me.RB_ReplayAuthor.TabIndex = 4
        Me.RB_ReplayAuthor.TabStop = True
        Me.RB_ReplayAuthor.Text = "Автор реплея"
        Me.RB_ReplayAuthor.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button_Chat)
        Me.TabPage2.Controls.Add(Me.Button_FirstKill)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(252, 545)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Поиск"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button_Chat
        '
        Me.Button_Chat.Location = New System.Drawing.Point(19, 21)
        Me.Button_Chat.Name = "Button_Chat"
        Me.Button_Chat.Size = New System.Drawing.Size(59, 26)
        Me.Button_Chat.TabIndex = 37
        Me.Button_Chat.Text = "Чат"
        Me.Button_Chat.UseVisualStyleBackColor = True
        '
        'Button_FirstKill
        '
        Me.Button_FirstKill.Location = New System.Drawing.Point(173, 21)
        Me.Button_FirstKill.Name = "Button_FirstKill"
        Me.Button_FirstKill.Size = New System.Drawing.Size(59, 26)
        Me.Button_FirstKill.TabIndex = 36
        Me.Button_FirstKill.Text = "1st kill"
        Me.Button_FirstKill.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(182, 6)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(68, 17)
        Me.CheckBox1.TabIndex = 27
        Me.CheckBox1.Text = "TopMost"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Panel_PacketsMap
        '
        Me.Panel_PacketsMap.Location = New System.Drawing.Point(179, 70)
        Me.Panel_PacketsMap.Name = "Panel_PacketsMap"
        Me.Panel_PacketsMap.Size = New System.Drawing.Size(99, 180)
        Me.Panel_PacketsMap.TabIndex = 28
        Me.Panel_PacketsMap.Visible = False
        '
        'Timer_IndexingGamers
        '
        Me.Timer_IndexingGamers.Interval = 50
        '
        'Frm_DEV_PacketsAnalyzer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1544, 1001)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel_PacketsMap)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox_PacketsMap)
        Me.MinimumSize = New System.Drawing.Size(1560, 1038)
        Me.Name = "Frm_DEV_PacketsAnalyzer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_DEV_PacketsAnalyzer"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox_CurrentPacket.ResumeLayout(False)
        Me.GroupBox_CurrentPacket.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.PictureBox_PacketsMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.Panel_BytesSearchOn.ResumeLayout(False)
        Me.Panel_BytesSearchOn.PerformLayout()
        CType(Me.Num_Position, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Byte8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Byte7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Byte6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_SearchValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Byte5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Byte4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Byte3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Byte2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Byte1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel_AdvancedGamerSearch.ResumeLayout(False)
        Me.Panel_AdvancedGamerSearch.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
