Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.tmFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tmOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.tmSave = New System.Windows.Forms.ToolStripMenuItem
        Me.tmSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExtractCS = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.tmExit = New System.Windows.Forms.ToolStripMenuItem
        Me.tmAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopup1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyCar = New System.Windows.Forms.ToolStripMenuItem
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.outprintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewRunKeys = New System.Windows.Forms.ToolStripMenuItem
        Me.Group1 = New System.Windows.Forms.GroupBox
        Me.lb1 = New System.Windows.Forms.ComboBox
        Me.lg1 = New System.Windows.Forms.ComboBox
        Me.lr1 = New System.Windows.Forms.ComboBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Color = New System.Windows.Forms.ColorDialog
        Me.Open = New System.Windows.Forms.OpenFileDialog
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.LNumber = New System.Windows.Forms.ColumnHeader
        Me.LColor = New System.Windows.Forms.ColumnHeader
        Me.CarSett = New System.Windows.Forms.GroupBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Save = New System.Windows.Forms.SaveFileDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.List2 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.ListView3 = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.cNumber_1 = New System.Windows.Forms.ColumnHeader
        Me.cColor_1 = New System.Windows.Forms.ColumnHeader
        Me.cNumber_2 = New System.Windows.Forms.ColumnHeader
        Me.cColor_2 = New System.Windows.Forms.ColumnHeader
        Me.cNumber_3 = New System.Windows.Forms.ColumnHeader
        Me.cColor3 = New System.Windows.Forms.ColumnHeader
        Me.cNumber4 = New System.Windows.Forms.ColumnHeader
        Me.cColor4 = New System.Windows.Forms.ColumnHeader
        Me.cNumber5 = New System.Windows.Forms.ColumnHeader
        Me.Image1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.Group1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CarSett.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmFile, Me.tmAbout, Me.mnuPopup1, Me.DebugToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(794, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tmFile
        '
        Me.tmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmOpen, Me.tmSave, Me.tmSaveAs, Me.ToolStripMenuItem2, Me.mnuExport, Me.ToolStripMenuItem1, Me.tmExit})
        Me.tmFile.Name = "tmFile"
        Me.tmFile.Size = New System.Drawing.Size(45, 20)
        Me.tmFile.Text = "Файл"
        '
        'tmOpen
        '
        Me.tmOpen.Name = "tmOpen"
        Me.tmOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tmOpen.Size = New System.Drawing.Size(178, 22)
        Me.tmOpen.Text = "Открыть"
        '
        'tmSave
        '
        Me.tmSave.Name = "tmSave"
        Me.tmSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tmSave.Size = New System.Drawing.Size(178, 22)
        Me.tmSave.Text = "Сохранить"
        '
        'tmSaveAs
        '
        Me.tmSaveAs.Name = "tmSaveAs"
        Me.tmSaveAs.Size = New System.Drawing.Size(178, 22)
        Me.tmSaveAs.Text = "Сохранить как..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(175, 6)
        '
        'mnuExport
        '
        Me.mnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExtractCS})
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(178, 22)
        Me.mnuExport.Text = "Экспортировать"
        Me.mnuExport.Visible = False
        '
        'mnuExtractCS
        '
        Me.mnuExtractCS.Name = "mnuExtractCS"
        Me.mnuExtractCS.Size = New System.Drawing.Size(170, 22)
        Me.mnuExtractCS.Text = "Цветовую схему"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(175, 6)
        '
        'tmExit
        '
        Me.tmExit.Name = "tmExit"
        Me.tmExit.Size = New System.Drawing.Size(178, 22)
        Me.tmExit.Text = "Выход"
        '
        'tmAbout
        '
        Me.tmAbout.Name = "tmAbout"
        Me.tmAbout.Size = New System.Drawing.Size(83, 20)
        Me.tmAbout.Text = "О программе"
        '
        'mnuPopup1
        '
        Me.mnuPopup1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyCar})
        Me.mnuPopup1.Name = "mnuPopup1"
        Me.mnuPopup1.Size = New System.Drawing.Size(61, 20)
        Me.mnuPopup1.Text = "_popup_"
        Me.mnuPopup1.Visible = False
        '
        'mnuCopyCar
        '
        Me.mnuCopyCar.Name = "mnuCopyCar"
        Me.mnuCopyCar.Size = New System.Drawing.Size(152, 22)
        Me.mnuCopyCar.Text = "Скопировать"
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.outprintToolStripMenuItem, Me.ViewRunKeys})
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.DebugToolStripMenuItem.Text = "_debug_"
        Me.DebugToolStripMenuItem.Visible = False
        '
        'outprintToolStripMenuItem
        '
        Me.outprintToolStripMenuItem.Name = "outprintToolStripMenuItem"
        Me.outprintToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.outprintToolStripMenuItem.Text = "Показать текст файла"
        '
        'ViewRunKeys
        '
        Me.ViewRunKeys.Name = "ViewRunKeys"
        Me.ViewRunKeys.Size = New System.Drawing.Size(212, 22)
        Me.ViewRunKeys.Text = "Показать ключи запуска"
        '
        'Group1
        '
        Me.Group1.Controls.Add(Me.lb1)
        Me.Group1.Controls.Add(Me.lg1)
        Me.Group1.Controls.Add(Me.lr1)
        Me.Group1.Controls.Add(Me.Button2)
        Me.Group1.Controls.Add(Me.PictureBox1)
        Me.Group1.Controls.Add(Me.Button1)
        Me.Group1.Location = New System.Drawing.Point(11, 295)
        Me.Group1.Name = "Group1"
        Me.Group1.Size = New System.Drawing.Size(166, 152)
        Me.Group1.TabIndex = 0
        Me.Group1.TabStop = False
        Me.Group1.Text = "Цвета"
        '
        'lb1
        '
        Me.lb1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lb1.FormattingEnabled = True
        Me.lb1.Location = New System.Drawing.Point(104, 73)
        Me.lb1.Name = "lb1"
        Me.lb1.Size = New System.Drawing.Size(56, 21)
        Me.lb1.TabIndex = 3
        '
        'lg1
        '
        Me.lg1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lg1.FormattingEnabled = True
        Me.lg1.Location = New System.Drawing.Point(104, 46)
        Me.lg1.Name = "lg1"
        Me.lg1.Size = New System.Drawing.Size(56, 21)
        Me.lg1.TabIndex = 2
        '
        'lr1
        '
        Me.lr1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lr1.FormattingEnabled = True
        Me.lr1.Location = New System.Drawing.Point(104, 19)
        Me.lr1.Name = "lr1"
        Me.lr1.Size = New System.Drawing.Size(56, 21)
        Me.lr1.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(6, 125)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(154, 21)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Добавить"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(92, 75)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 98)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(154, 21)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Заменить"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Open
        '
        Me.Open.FileName = "OpenFileDialog1"
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LNumber, Me.LColor})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.LabelWrap = False
        Me.ListView1.Location = New System.Drawing.Point(11, 27)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(167, 262)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'LNumber
        '
        Me.LNumber.Text = "№"
        Me.LNumber.Width = 40
        '
        'LColor
        '
        Me.LColor.Text = "Цвет"
        Me.LColor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LColor.Width = 105
        '
        'CarSett
        '
        Me.CarSett.Controls.Add(Me.Button5)
        Me.CarSett.Controls.Add(Me.PictureBox4)
        Me.CarSett.Controls.Add(Me.PictureBox5)
        Me.CarSett.Controls.Add(Me.Label3)
        Me.CarSett.Controls.Add(Me.Label4)
        Me.CarSett.Controls.Add(Me.ComboBox3)
        Me.CarSett.Controls.Add(Me.ComboBox4)
        Me.CarSett.Controls.Add(Me.Button6)
        Me.CarSett.Controls.Add(Me.Button3)
        Me.CarSett.Controls.Add(Me.Button4)
        Me.CarSett.Controls.Add(Me.PictureBox3)
        Me.CarSett.Controls.Add(Me.PictureBox2)
        Me.CarSett.Controls.Add(Me.Label2)
        Me.CarSett.Controls.Add(Me.Label1)
        Me.CarSett.Controls.Add(Me.ComboBox2)
        Me.CarSett.Controls.Add(Me.ComboBox1)
        Me.CarSett.Location = New System.Drawing.Point(369, 277)
        Me.CarSett.Name = "CarSett"
        Me.CarSett.Size = New System.Drawing.Size(419, 170)
        Me.CarSett.TabIndex = 0
        Me.CarSett.TabStop = False
        Me.CarSett.Text = "Настройки"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(305, 90)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(107, 21)
        Me.Button5.TabIndex = 18
        Me.Button5.Text = "Случайно"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.Location = New System.Drawing.Point(336, 19)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(76, 21)
        Me.PictureBox4.TabIndex = 23
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.Location = New System.Drawing.Point(336, 44)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(76, 21)
        Me.PictureBox5.TabIndex = 22
        Me.PictureBox5.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(212, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 17)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Цвет 4"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(212, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 17)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Цвет 3"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(264, 18)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(66, 21)
        Me.ComboBox3.TabIndex = 15
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(264, 44)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(66, 21)
        Me.ComboBox4.TabIndex = 16
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(9, 143)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(290, 21)
        Me.Button6.TabIndex = 20
        Me.Button6.Text = "Удалить"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(9, 90)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(290, 21)
        Me.Button3.TabIndex = 17
        Me.Button3.Text = "Добавить"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(9, 116)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(290, 21)
        Me.Button4.TabIndex = 19
        Me.Button4.Text = "Заменить"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Location = New System.Drawing.Point(130, 44)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(76, 21)
        Me.PictureBox3.TabIndex = 5
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(130, 18)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(76, 21)
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Цвет 2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Цвет 1"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(58, 45)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(66, 21)
        Me.ComboBox2.TabIndex = 14
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(58, 19)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(66, 21)
        Me.ComboBox1.TabIndex = 13
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.List2)
        Me.GroupBox1.Location = New System.Drawing.Point(184, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(179, 244)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Двухцветная раскраска"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(5, 217)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(168, 21)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Удалить"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(5, 190)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(168, 21)
        Me.Button8.TabIndex = 7
        Me.Button8.Text = "Добавить"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'List2
        '
        Me.List2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.List2.FullRowSelect = True
        Me.List2.GridLines = True
        Me.List2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.List2.LabelWrap = False
        Me.List2.Location = New System.Drawing.Point(6, 19)
        Me.List2.MultiSelect = False
        Me.List2.Name = "List2"
        Me.List2.ShowItemToolTips = True
        Me.List2.Size = New System.Drawing.Size(167, 165)
        Me.List2.TabIndex = 6
        Me.List2.UseCompatibleStateImageBehavior = False
        Me.List2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "№"
        Me.ColumnHeader1.Width = 40
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Название"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 105
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button9)
        Me.GroupBox2.Controls.Add(Me.Button10)
        Me.GroupBox2.Controls.Add(Me.ListView3)
        Me.GroupBox2.Location = New System.Drawing.Point(184, 277)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(179, 170)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Четырехцветная раскраска"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(5, 143)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(168, 21)
        Me.Button9.TabIndex = 11
        Me.Button9.Text = "Удалить"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(6, 116)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(168, 21)
        Me.Button10.TabIndex = 10
        Me.Button10.Text = "Добавить"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListView3.FullRowSelect = True
        Me.ListView3.GridLines = True
        Me.ListView3.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView3.LabelWrap = False
        Me.ListView3.Location = New System.Drawing.Point(6, 16)
        Me.ListView3.MultiSelect = False
        Me.ListView3.Name = "ListView3"
        Me.ListView3.ShowItemToolTips = True
        Me.ListView3.Size = New System.Drawing.Size(167, 95)
        Me.ListView3.TabIndex = 9
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "№"
        Me.ColumnHeader3.Width = 41
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Название"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 105
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.cNumber_1, Me.cColor_1, Me.cNumber_2, Me.cColor_2, Me.cNumber_3, Me.cColor3, Me.cNumber4, Me.cColor4, Me.cNumber5})
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView2.LabelWrap = False
        Me.ListView2.Location = New System.Drawing.Point(369, 27)
        Me.ListView2.MultiSelect = False
        Me.ListView2.Name = "ListView2"
        Me.ListView2.ShowItemToolTips = True
        Me.ListView2.Size = New System.Drawing.Size(419, 248)
        Me.ListView2.TabIndex = 12
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'cNumber_1
        '
        Me.cNumber_1.Text = "№"
        Me.cNumber_1.Width = 35
        '
        'cColor_1
        '
        Me.cColor_1.Text = "Цвет"
        Me.cColor_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cNumber_2
        '
        Me.cNumber_2.Text = "ID"
        Me.cNumber_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cNumber_2.Width = 30
        '
        'cColor_2
        '
        Me.cColor_2.Text = "Цвет"
        Me.cColor_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cNumber_3
        '
        Me.cNumber_3.Text = "ID"
        Me.cNumber_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cNumber_3.Width = 30
        '
        'cColor3
        '
        Me.cColor3.Text = "Цвет"
        Me.cColor3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cNumber4
        '
        Me.cNumber4.Text = "ID"
        Me.cNumber4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cNumber4.Width = 30
        '
        'cColor4
        '
        Me.cColor4.Text = "Цвет"
        Me.cColor4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cNumber5
        '
        Me.cNumber5.Text = "ID"
        Me.cNumber5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cNumber5.Width = 30
        '
        'Image1
        '
        Me.Image1.ImageStream = CType(resources.GetObject("Image1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image1.TransparentColor = System.Drawing.Color.Transparent
        Me.Image1.Images.SetKeyName(0, "sa.ico")
        Me.Image1.Images.SetKeyName(1, "vc.ico")
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 451)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CarSett)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Group1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Carcols Viewer by Example Author"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Group1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CarSett.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
