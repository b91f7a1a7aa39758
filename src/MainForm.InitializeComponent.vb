Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
	
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
		Me.label3 = New System.Windows.Forms.Label()
		Me.textBox2 = New System.Windows.Forms.TextBox()
		Me.textBox3 = New System.Windows.Forms.TextBox()
		Me.textBox4 = New System.Windows.Forms.TextBox()
		Me.textBox5 = New System.Windows.Forms.TextBox()
		Me.label7 = New System.Windows.Forms.Label()
		Me.label4 = New System.Windows.Forms.Label()
		Me.textBox6 = New System.Windows.Forms.TextBox()
		Me.label5 = New System.Windows.Forms.Label()
		Me.label8 = New System.Windows.Forms.Label()
		Me.button1 = New System.Windows.Forms.Button()
		Me.label1 = New System.Windows.Forms.Label()
		Me.textBox1 = New System.Windows.Forms.TextBox()
		Me.button2 = New System.Windows.Forms.Button()
		Me.Fade = New System.Windows.Forms.Timer(Me.components)
		Me.FadeOut = New System.Windows.Forms.Timer(Me.components)
		Me.checkBox1 = New System.Windows.Forms.CheckBox()
		Me.button3 = New System.Windows.Forms.Button()
		Me.label6 = New System.Windows.Forms.Label()
		Me.label9 = New System.Windows.Forms.Label()
		Me.checkBox2 = New System.Windows.Forms.CheckBox()
		Me.label11 = New System.Windows.Forms.Label()
		Me.BottoneNuovo = New System.Windows.Forms.PictureBox()
		Me.BottoneRefresh = New System.Windows.Forms.PictureBox()
		Me.BottoneBackUp = New System.Windows.Forms.PictureBox()
		Me.checkBox3 = New System.Windows.Forms.CheckBox()
		Me.TileList = New System.Windows.Forms.ListBox()
		Me.Delimitatore = New System.Windows.Forms.TextBox()
		Me.panel1 = New System.Windows.Forms.Panel()
		Me.label12 = New System.Windows.Forms.Label()
		Me.TileListTemp = New System.Windows.Forms.ListBox()
		Me.ShortcutList = New System.Windows.Forms.ListBox()
		Me.ShortcutListTemp = New System.Windows.Forms.ListBox()
		Me.DeleteCheckbox = New System.Windows.Forms.CheckBox()
		Me.button7 = New System.Windows.Forms.Button()
		Me.button8 = New System.Windows.Forms.Button()
		Me.HelpLabel = New System.Windows.Forms.Label()
		Me.BrowsePath = New System.Windows.Forms.PictureBox()
		Me.TileImageBrowse = New System.Windows.Forms.PictureBox()
		Me.SmallTileImageBrowse = New System.Windows.Forms.PictureBox()
		Me.label13 = New System.Windows.Forms.Label()
		Me.label14 = New System.Windows.Forms.Label()
		Me.button4 = New System.Windows.Forms.Button()
		Me.label15 = New System.Windows.Forms.Label()
		Me.PelleraCPVariable = New System.Windows.Forms.Label()
		Me.BEditTile = New System.Windows.Forms.PictureBox()
		Me.BConvShort = New System.Windows.Forms.PictureBox()
		Me.PelleraMMenu = New System.Windows.Forms.Label()
		Me.QuickListManager = New System.Windows.Forms.PictureBox()
		Me.BtnElimina = New System.Windows.Forms.PictureBox()
		Me.SpecialItemsList = New System.Windows.Forms.ListBox()
		Me.SpecialItemsListTemp = New System.Windows.Forms.ListBox()
		Me.DonateButton = New System.Windows.Forms.PictureBox()
		Me.BottoneWinApp = New System.Windows.Forms.PictureBox()
		Me.WindowsAppList = New System.Windows.Forms.ListBox()
		Me.CreateShortcutWinApp = New System.Windows.Forms.Button()
		Me.WindowsAppListTemp = New System.Windows.Forms.ListBox()
		Me.textBox12 = New System.Windows.Forms.TextBox()
		Me.checkBox4 = New System.Windows.Forms.CheckBox()
		Me.button5 = New System.Windows.Forms.Button()
		Me.Virgoletta = New System.Windows.Forms.TextBox()
		Me.WinAppDefault = New System.Windows.Forms.TextBox()
		Me.PelleraSingleInstanceResources = New System.Windows.Forms.TextBox()
		Me.LauncherResources = New System.Windows.Forms.TextBox()
		Me.RunAsAdmin2 = New System.Windows.Forms.TextBox()
		Me.RunAsAdmin3 = New System.Windows.Forms.TextBox()
		Me.SingleInstance2 = New System.Windows.Forms.TextBox()
		Me.SingleInstance3 = New System.Windows.Forms.TextBox()
		Me.BackToStart1 = New System.Windows.Forms.TextBox()
		Me.RunAsAdmin1 = New System.Windows.Forms.TextBox()
		Me.SingleInstance1 = New System.Windows.Forms.TextBox()
		Me.checkBox5 = New System.Windows.Forms.CheckBox()
		Me.HideProgram1 = New System.Windows.Forms.TextBox()
		Me.BottoneSettings = New System.Windows.Forms.PictureBox()
		Me.AfterLoad = New System.Windows.Forms.Timer(Me.components)
		Me.ARM_LauncherRES = New System.Windows.Forms.TextBox()
		Me.backgroundWorker1 = New System.ComponentModel.BackgroundWorker()
		Me.CreateTaskBarApp = New System.Windows.Forms.Button()
		Me.AutoRefresh = New System.Windows.Forms.Timer(Me.components)
		Me.pictureBox19 = New System.Windows.Forms.PictureBox()
		Me.pictureBox20 = New System.Windows.Forms.PictureBox()
		Me.SquareTile_Preview = New System.Windows.Forms.PictureBox()
		Me.TinyTile_Preview = New System.Windows.Forms.PictureBox()
		Me.WideTile_Preview = New System.Windows.Forms.PictureBox()
		Me.pictureBox21 = New System.Windows.Forms.PictureBox()
		Me.label10 = New System.Windows.Forms.Label()
		Me.label2 = New System.Windows.Forms.Label()
		Me.label16 = New System.Windows.Forms.Label()
		Me.TinyTileImageBrowse = New System.Windows.Forms.PictureBox()
		Me.textBox7 = New System.Windows.Forms.TextBox()
		Me.label17 = New System.Windows.Forms.Label()
		Me.label18 = New System.Windows.Forms.Label()
		Me.WideTileImageBrowse = New System.Windows.Forms.PictureBox()
		Me.textBox8 = New System.Windows.Forms.TextBox()
		Me.label19 = New System.Windows.Forms.Label()
		Me.label20 = New System.Windows.Forms.Label()
		Me.LargeTileImageBrowse = New System.Windows.Forms.PictureBox()
		Me.textBox9 = New System.Windows.Forms.TextBox()
		Me.pictureBox4 = New System.Windows.Forms.PictureBox()
		Me.label21 = New System.Windows.Forms.Label()
		Me.label22 = New System.Windows.Forms.Label()
		Me.pictureBox1 = New System.Windows.Forms.PictureBox()
		Me.LargeTileLabel = New System.Windows.Forms.Label()
		Me.WideTileLabel = New System.Windows.Forms.Label()
		Me.SquareTileLabel = New System.Windows.Forms.Label()
		Me.VLabel = New System.Windows.Forms.Label()
		Me.Search_TBox = New System.Windows.Forms.TextBox()
		Me.Search_Button = New System.Windows.Forms.Button()
		Me.Search_Listbox = New System.Windows.Forms.ListBox()
		Me.button6 = New System.Windows.Forms.Button()
		Me.button9 = New System.Windows.Forms.Button()
		CType(Me.BottoneNuovo,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.BottoneRefresh,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.BottoneBackUp,System.ComponentModel.ISupportInitialize).BeginInit
		Me.panel1.SuspendLayout
		CType(Me.BrowsePath,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.TileImageBrowse,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.SmallTileImageBrowse,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.BEditTile,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.BConvShort,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.QuickListManager,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.BtnElimina,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.DonateButton,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.BottoneWinApp,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.BottoneSettings,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.pictureBox19,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.pictureBox20,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.SquareTile_Preview,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.TinyTile_Preview,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.WideTile_Preview,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.pictureBox21,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.TinyTileImageBrowse,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.WideTileImageBrowse,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.LargeTileImageBrowse,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.pictureBox4,System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.pictureBox1,System.ComponentModel.ISupportInitialize).BeginInit
		Me.SuspendLayout
		'label3
		Me.label3.AutoSize = true
		Me.label3.BackColor = System.Drawing.Color.Transparent
		Me.label3.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label3.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label3.Image = CType(resources.GetObject("label3.Image"),System.Drawing.Image)
		Me.label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label3.Location = New System.Drawing.Point(243, 52)
		Me.label3.Name = "label3"
		Me.label3.Size = New System.Drawing.Size(82, 18)
		Me.label3.TabIndex = 9
		Me.label3.Text = "Tile Name:"
		'textBox2
		Me.textBox2.Location = New System.Drawing.Point(246, 75)
		Me.textBox2.MaxLength = 20
		Me.textBox2.Name = "textBox2"
		Me.textBox2.Size = New System.Drawing.Size(170, 20)
		Me.textBox2.TabIndex = 0
		AddHandler Me.textBox2.TextChanged, AddressOf Me.TextBox2TextChanged
		'textBox3
		Me.textBox3.Location = New System.Drawing.Point(246, 123)
		Me.textBox3.Name = "textBox3"
		Me.textBox3.Size = New System.Drawing.Size(293, 20)
		Me.textBox3.TabIndex = 1
		AddHandler Me.textBox3.TextChanged, AddressOf Me.TextBox3TextChanged
		'textBox4
		Me.textBox4.Location = New System.Drawing.Point(246, 200)
		Me.textBox4.Name = "textBox4"
		Me.textBox4.Size = New System.Drawing.Size(293, 20)
		Me.textBox4.TabIndex = 3
		AddHandler Me.textBox4.TextChanged, AddressOf Me.TextBox4TextChanged
		'textBox5
		Me.textBox5.Location = New System.Drawing.Point(246, 246)
		Me.textBox5.Name = "textBox5"
		Me.textBox5.Size = New System.Drawing.Size(293, 20)
		Me.textBox5.TabIndex = 4
		AddHandler Me.textBox5.TextChanged, AddressOf Me.TextBox5TextChanged
		'label7
		Me.label7.AutoSize = true
		Me.label7.BackColor = System.Drawing.Color.Transparent
		Me.label7.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label7.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label7.Image = CType(resources.GetObject("label7.Image"),System.Drawing.Image)
		Me.label7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label7.Location = New System.Drawing.Point(243, 100)
		Me.label7.Name = "label7"
		Me.label7.Size = New System.Drawing.Size(109, 18)
		Me.label7.TabIndex = 20
		Me.label7.Text = "Program Path:"
		'label4
		Me.label4.AutoSize = true
		Me.label4.BackColor = System.Drawing.Color.Transparent
		Me.label4.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label4.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label4.Image = CType(resources.GetObject("label4.Image"),System.Drawing.Image)
		Me.label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label4.Location = New System.Drawing.Point(243, 177)
		Me.label4.Name = "label4"
		Me.label4.Size = New System.Drawing.Size(134, 18)
		Me.label4.TabIndex = 21
		Me.label4.Text = "Tile Square Image"
		'textBox6
		Me.textBox6.Location = New System.Drawing.Point(246, 149)
		Me.textBox6.Name = "textBox6"
		Me.textBox6.Size = New System.Drawing.Size(170, 20)
		Me.textBox6.TabIndex = 2
		'label5
		Me.label5.AutoSize = true
		Me.label5.BackColor = System.Drawing.Color.Transparent
		Me.label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label5.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label5.Image = CType(resources.GetObject("label5.Image"),System.Drawing.Image)
		Me.label5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label5.Location = New System.Drawing.Point(422, 152)
		Me.label5.Name = "label5"
		Me.label5.Size = New System.Drawing.Size(152, 14)
		Me.label5.TabIndex = 23
		Me.label5.Text = "Program Arguments (Optional)"
		'label8
		Me.label8.AutoSize = true
		Me.label8.BackColor = System.Drawing.Color.Transparent
		Me.label8.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label8.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label8.Image = CType(resources.GetObject("label8.Image"),System.Drawing.Image)
		Me.label8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label8.Location = New System.Drawing.Point(243, 223)
		Me.label8.Name = "label8"
		Me.label8.Size = New System.Drawing.Size(122, 18)
		Me.label8.TabIndex = 24
		Me.label8.Text = "Tile Small Image"
		'button1
		Me.button1.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.button1.BackgroundImage = CType(resources.GetObject("button1.BackgroundImage"),System.Drawing.Image)
		Me.button1.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.button1.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.button1.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.button1.Location = New System.Drawing.Point(243, 478)
		Me.button1.Name = "button1"
		Me.button1.Size = New System.Drawing.Size(135, 34)
		Me.button1.TabIndex = 8
		Me.button1.Text = "Create Tile"
		Me.button1.UseVisualStyleBackColor = false
		AddHandler Me.button1.Click, AddressOf Me.Button1Click
		'label1
		Me.label1.AutoSize = true
		Me.label1.BackColor = System.Drawing.Color.Transparent
		Me.label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label1.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label1.Image = CType(resources.GetObject("label1.Image"),System.Drawing.Image)
		Me.label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label1.Location = New System.Drawing.Point(319, 55)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(82, 14)
		Me.label1.TabIndex = 27
		Me.label1.Text = "[20 Characters]"
		'textBox1
		Me.textBox1.Location = New System.Drawing.Point(12, 542)
		Me.textBox1.Multiline = true
		Me.textBox1.Name = "textBox1"
		Me.textBox1.ReadOnly = true
		Me.textBox1.Size = New System.Drawing.Size(256, 20)
		Me.textBox1.TabIndex = 28
		Me.textBox1.TabStop = false
		Me.textBox1.Text = resources.GetString("textBox1.Text")
		Me.textBox1.Visible = false
		Me.textBox1.WordWrap = false
		'button2
		Me.button2.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.button2.BackgroundImage = CType(resources.GetObject("button2.BackgroundImage"),System.Drawing.Image)
		Me.button2.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.button2.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.button2.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.button2.Location = New System.Drawing.Point(437, 478)
		Me.button2.Name = "button2"
		Me.button2.Size = New System.Drawing.Size(135, 34)
		Me.button2.TabIndex = 10
		Me.button2.TabStop = false
		Me.button2.Text = "Exit"
		Me.button2.UseVisualStyleBackColor = false
		AddHandler Me.button2.Click, AddressOf Me.Button2Click
		'Fade
		Me.Fade.Interval = 1
		AddHandler Me.Fade.Tick, AddressOf Me.FadeTick
		'FadeOut
		Me.FadeOut.Interval = 1
		AddHandler Me.FadeOut.Tick, AddressOf Me.FadeOutTick
		'checkBox1
		Me.checkBox1.AutoSize = true
		Me.checkBox1.BackColor = System.Drawing.Color.Transparent
		Me.checkBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.checkBox1.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.checkBox1.Location = New System.Drawing.Point(123, 94)
		Me.checkBox1.Name = "checkBox1"
		Me.checkBox1.Size = New System.Drawing.Size(96, 20)
		Me.checkBox1.TabIndex = 38
		Me.checkBox1.TabStop = false
		Me.checkBox1.Text = "Hide Name"
		Me.checkBox1.UseVisualStyleBackColor = false
		AddHandler Me.checkBox1.CheckedChanged, AddressOf Me.CheckBox1CheckedChanged
		'button3
		Me.button3.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.button3.BackgroundImage = CType(resources.GetObject("button3.BackgroundImage"),System.Drawing.Image)
		Me.button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(79,Byte),Integer), CType(CType(79,Byte),Integer), CType(CType(79,Byte),Integer))
		Me.button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.button3.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.button3.Location = New System.Drawing.Point(429, 72)
		Me.button3.Name = "button3"
		Me.button3.Size = New System.Drawing.Size(40, 26)
		Me.button3.TabIndex = 39
		Me.button3.TabStop = false
		Me.button3.Text = "Tile"
		Me.button3.UseVisualStyleBackColor = false
		AddHandler Me.button3.Click, AddressOf Me.Button3Click
		'label6
		Me.label6.AutoSize = true
		Me.label6.BackColor = System.Drawing.Color.Transparent
		Me.label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label6.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label6.Image = CType(resources.GetObject("label6.Image"),System.Drawing.Image)
		Me.label6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label6.Location = New System.Drawing.Point(138, 842)
		Me.label6.Name = "label6"
		Me.label6.Size = New System.Drawing.Size(57, 14)
		Me.label6.TabIndex = 40
		Me.label6.Text = "Tile Color: "
		'label9
		Me.label9.AutoSize = true
		Me.label9.BackColor = System.Drawing.Color.Transparent
		Me.label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label9.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label9.Image = CType(resources.GetObject("label9.Image"),System.Drawing.Image)
		Me.label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label9.Location = New System.Drawing.Point(205, 842)
		Me.label9.Name = "label9"
		Me.label9.Size = New System.Drawing.Size(52, 14)
		Me.label9.TabIndex = 46
		Me.label9.Text = "#2D8AEF"
		AddHandler Me.label9.TextChanged, AddressOf Me.Label9TextChanged
		'checkBox2
		Me.checkBox2.AutoSize = true
		Me.checkBox2.BackColor = System.Drawing.Color.Transparent
		Me.checkBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.checkBox2.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.checkBox2.Location = New System.Drawing.Point(245, 431)
		Me.checkBox2.Name = "checkBox2"
		Me.checkBox2.Size = New System.Drawing.Size(149, 20)
		Me.checkBox2.TabIndex = 50
		Me.checkBox2.TabStop = false
		Me.checkBox2.Text = "Run as administrator"
		Me.checkBox2.UseVisualStyleBackColor = false
		'label11
		Me.label11.AutoSize = true
		Me.label11.BackColor = System.Drawing.Color.Transparent
		Me.label11.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label11.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label11.Image = CType(resources.GetObject("label11.Image"),System.Drawing.Image)
		Me.label11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label11.Location = New System.Drawing.Point(242, 409)
		Me.label11.Name = "label11"
		Me.label11.Size = New System.Drawing.Size(97, 18)
		Me.label11.TabIndex = 51
		Me.label11.Text = "Tile Settings:"
		'BottoneNuovo
		Me.BottoneNuovo.BackColor = System.Drawing.Color.Transparent
		Me.BottoneNuovo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.BottoneNuovo.Location = New System.Drawing.Point(243, 17)
		Me.BottoneNuovo.Name = "BottoneNuovo"
		Me.BottoneNuovo.Size = New System.Drawing.Size(28, 28)
		Me.BottoneNuovo.TabIndex = 52
		Me.BottoneNuovo.TabStop = false
		AddHandler Me.BottoneNuovo.Click, AddressOf Me.BottoneNuovoClick
		AddHandler Me.BottoneNuovo.MouseEnter, AddressOf Me.BottoneNuovoMouseEnter
		AddHandler Me.BottoneNuovo.MouseLeave, AddressOf Me.BottoneNuovoMouseLeave
		AddHandler Me.BottoneNuovo.MouseHover, AddressOf Me.BottoneNuovoMouseHover
		'BottoneRefresh
		Me.BottoneRefresh.BackColor = System.Drawing.Color.Transparent
		Me.BottoneRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.BottoneRefresh.Location = New System.Drawing.Point(277, 17)
		Me.BottoneRefresh.Name = "BottoneRefresh"
		Me.BottoneRefresh.Size = New System.Drawing.Size(28, 28)
		Me.BottoneRefresh.TabIndex = 53
		Me.BottoneRefresh.TabStop = false
		AddHandler Me.BottoneRefresh.Click, AddressOf Me.BottoneRefreshClick
		AddHandler Me.BottoneRefresh.MouseEnter, AddressOf Me.BottoneRefreshMouseEnter
		AddHandler Me.BottoneRefresh.MouseLeave, AddressOf Me.BottoneRefreshMouseLeave
		AddHandler Me.BottoneRefresh.MouseHover, AddressOf Me.BottoneRefreshMouseHover
		'BottoneBackUp
		Me.BottoneBackUp.BackColor = System.Drawing.Color.Transparent
		Me.BottoneBackUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.BottoneBackUp.Location = New System.Drawing.Point(728, 17)
		Me.BottoneBackUp.Name = "BottoneBackUp"
		Me.BottoneBackUp.Size = New System.Drawing.Size(28, 28)
		Me.BottoneBackUp.TabIndex = 54
		Me.BottoneBackUp.TabStop = false
		AddHandler Me.BottoneBackUp.Click, AddressOf Me.BottoneDebugClick
		AddHandler Me.BottoneBackUp.MouseEnter, AddressOf Me.BottoneDebugMouseEnter
		AddHandler Me.BottoneBackUp.MouseLeave, AddressOf Me.BottoneDebugMouseLeave
		AddHandler Me.BottoneBackUp.MouseHover, AddressOf Me.BottoneDebugMouseHover
		'checkBox3
		Me.checkBox3.AutoSize = true
		Me.checkBox3.BackColor = System.Drawing.Color.Transparent
		Me.checkBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.checkBox3.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.checkBox3.Location = New System.Drawing.Point(458, 431)
		Me.checkBox3.Name = "checkBox3"
		Me.checkBox3.Size = New System.Drawing.Size(118, 20)
		Me.checkBox3.TabIndex = 56
		Me.checkBox3.TabStop = false
		Me.checkBox3.Text = "Single Instance"
		Me.checkBox3.UseVisualStyleBackColor = false
		'TileList
		Me.TileList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TileList.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.TileList.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.TileList.FormattingEnabled = true
		Me.TileList.HorizontalScrollbar = true
		Me.TileList.IntegralHeight = false
		Me.TileList.Location = New System.Drawing.Point(592, 99)
		Me.TileList.Name = "TileList"
		Me.TileList.ScrollAlwaysVisible = true
		Me.TileList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.TileList.Size = New System.Drawing.Size(291, 374)
		Me.TileList.TabIndex = 59
		AddHandler Me.TileList.SelectedValueChanged, AddressOf Me.TileListSelectedValueChanged
		'Delimitatore
		Me.Delimitatore.Location = New System.Drawing.Point(274, 748)
		Me.Delimitatore.Name = "Delimitatore"
		Me.Delimitatore.ReadOnly = true
		Me.Delimitatore.Size = New System.Drawing.Size(55, 20)
		Me.Delimitatore.TabIndex = 63
		Me.Delimitatore.TabStop = false
		Me.Delimitatore.Text = """"""" & """
		Me.Delimitatore.Visible = false
		'panel1
		Me.panel1.Controls.Add(Me.label12)
		Me.panel1.Location = New System.Drawing.Point(588, 72)
		Me.panel1.Name = "panel1"
		Me.panel1.Size = New System.Drawing.Size(295, 440)
		Me.panel1.TabIndex = 64
		'label12
		Me.label12.AutoSize = true
		Me.label12.BackColor = System.Drawing.Color.Transparent
		Me.label12.Font = New System.Drawing.Font("Arial", 25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label12.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label12.Location = New System.Drawing.Point(97, 191)
		Me.label12.Name = "label12"
		Me.label12.Size = New System.Drawing.Size(111, 39)
		Me.label12.TabIndex = 73
		Me.label12.Text = "Wait..."
		'TileListTemp
		Me.TileListTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TileListTemp.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.TileListTemp.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.TileListTemp.FormattingEnabled = true
		Me.TileListTemp.Location = New System.Drawing.Point(536, 543)
		Me.TileListTemp.Name = "TileListTemp"
		Me.TileListTemp.ScrollAlwaysVisible = true
		Me.TileListTemp.Size = New System.Drawing.Size(247, 41)
		Me.TileListTemp.TabIndex = 65
		Me.TileListTemp.TabStop = false
		Me.TileListTemp.Visible = false
		'ShortcutList
		Me.ShortcutList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.ShortcutList.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.ShortcutList.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.ShortcutList.FormattingEnabled = true
		Me.ShortcutList.HorizontalScrollbar = true
		Me.ShortcutList.Location = New System.Drawing.Point(592, 99)
		Me.ShortcutList.Name = "ShortcutList"
		Me.ShortcutList.ScrollAlwaysVisible = true
		Me.ShortcutList.Size = New System.Drawing.Size(291, 379)
		Me.ShortcutList.TabIndex = 66
		Me.ShortcutList.Visible = false
		AddHandler Me.ShortcutList.SelectedValueChanged, AddressOf Me.ShortcutListSelectedValueChanged
		'ShortcutListTemp
		Me.ShortcutListTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.ShortcutListTemp.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.ShortcutListTemp.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.ShortcutListTemp.FormattingEnabled = true
		Me.ShortcutListTemp.Location = New System.Drawing.Point(536, 590)
		Me.ShortcutListTemp.Name = "ShortcutListTemp"
		Me.ShortcutListTemp.ScrollAlwaysVisible = true
		Me.ShortcutListTemp.Size = New System.Drawing.Size(247, 41)
		Me.ShortcutListTemp.TabIndex = 67
		Me.ShortcutListTemp.TabStop = false
		Me.ShortcutListTemp.Visible = false
		'DeleteCheckbox
		Me.DeleteCheckbox.AutoSize = true
		Me.DeleteCheckbox.BackColor = System.Drawing.Color.Transparent
		Me.DeleteCheckbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.DeleteCheckbox.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.DeleteCheckbox.Location = New System.Drawing.Point(592, 482)
		Me.DeleteCheckbox.Name = "DeleteCheckbox"
		Me.DeleteCheckbox.Size = New System.Drawing.Size(205, 19)
		Me.DeleteCheckbox.TabIndex = 71
		Me.DeleteCheckbox.TabStop = false
		Me.DeleteCheckbox.Text = "Delete Shortcuts after conversion"
		Me.DeleteCheckbox.UseVisualStyleBackColor = false
		Me.DeleteCheckbox.Visible = false
		'button7
		Me.button7.Location = New System.Drawing.Point(274, 646)
		Me.button7.Name = "button7"
		Me.button7.Size = New System.Drawing.Size(158, 23)
		Me.button7.TabIndex = 73
		Me.button7.TabStop = false
		Me.button7.Text = "Open File Browser"
		Me.button7.UseVisualStyleBackColor = true
		AddHandler Me.button7.Click, AddressOf Me.Button7Click
		'button8
		Me.button8.Location = New System.Drawing.Point(274, 675)
		Me.button8.Name = "button8"
		Me.button8.Size = New System.Drawing.Size(158, 23)
		Me.button8.TabIndex = 74
		Me.button8.TabStop = false
		Me.button8.Text = "Open Folder Browser"
		Me.button8.UseVisualStyleBackColor = true
		AddHandler Me.button8.Click, AddressOf Me.Button8Click
		'HelpLabel
		Me.HelpLabel.BackColor = System.Drawing.Color.Transparent
		Me.HelpLabel.Font = New System.Drawing.Font("Arial", 9.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.HelpLabel.ForeColor = System.Drawing.SystemColors.ButtonFace
		Me.HelpLabel.Image = CType(resources.GetObject("HelpLabel.Image"),System.Drawing.Image)
		Me.HelpLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.HelpLabel.Location = New System.Drawing.Point(342, 22)
		Me.HelpLabel.Name = "HelpLabel"
		Me.HelpLabel.Size = New System.Drawing.Size(233, 19)
		Me.HelpLabel.TabIndex = 75
		Me.HelpLabel.Text = "ValleDor By Peldenex-OT"
		Me.HelpLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.HelpLabel.Visible = false
		'BrowsePath
		Me.BrowsePath.BackColor = System.Drawing.Color.Transparent
		Me.BrowsePath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.BrowsePath.Location = New System.Drawing.Point(545, 118)
		Me.BrowsePath.Name = "BrowsePath"
		Me.BrowsePath.Size = New System.Drawing.Size(28, 28)
		Me.BrowsePath.TabIndex = 76
		Me.BrowsePath.TabStop = false
		AddHandler Me.BrowsePath.Click, AddressOf Me.BrowsePathClick
		AddHandler Me.BrowsePath.MouseEnter, AddressOf Me.BrowsePathMouseEnter
		AddHandler Me.BrowsePath.MouseLeave, AddressOf Me.BrowsePathMouseLeave
		AddHandler Me.BrowsePath.MouseHover, AddressOf Me.BrowsePathMouseHover
		'TileImageBrowse
		Me.TileImageBrowse.BackColor = System.Drawing.Color.Transparent
		Me.TileImageBrowse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.TileImageBrowse.Location = New System.Drawing.Point(545, 195)
		Me.TileImageBrowse.Name = "TileImageBrowse"
		Me.TileImageBrowse.Size = New System.Drawing.Size(28, 28)
		Me.TileImageBrowse.TabIndex = 77
		Me.TileImageBrowse.TabStop = false
		AddHandler Me.TileImageBrowse.Click, AddressOf Me.TileImageBrowseClick
		AddHandler Me.TileImageBrowse.MouseEnter, AddressOf Me.TileImageBrowseMouseEnter
		AddHandler Me.TileImageBrowse.MouseLeave, AddressOf Me.TileImageBrowseMouseLeave
		AddHandler Me.TileImageBrowse.MouseHover, AddressOf Me.TileImageBrowseMouseHover
		'SmallTileImageBrowse
		Me.SmallTileImageBrowse.BackColor = System.Drawing.Color.Transparent
		Me.SmallTileImageBrowse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.SmallTileImageBrowse.Location = New System.Drawing.Point(545, 241)
		Me.SmallTileImageBrowse.Name = "SmallTileImageBrowse"
		Me.SmallTileImageBrowse.Size = New System.Drawing.Size(28, 28)
		Me.SmallTileImageBrowse.TabIndex = 78
		Me.SmallTileImageBrowse.TabStop = false
		AddHandler Me.SmallTileImageBrowse.Click, AddressOf Me.SmallTileImageBrowseClick
		AddHandler Me.SmallTileImageBrowse.MouseEnter, AddressOf Me.SmallTileImageBrowseMouseEnter
		AddHandler Me.SmallTileImageBrowse.MouseLeave, AddressOf Me.SmallTileImageBrowseMouseLeave
		AddHandler Me.SmallTileImageBrowse.MouseHover, AddressOf Me.SmallTileImageBrowseMouseHover
		'label13
		Me.label13.AutoSize = true
		Me.label13.BackColor = System.Drawing.Color.Transparent
		Me.label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label13.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label13.Image = CType(resources.GetObject("label13.Image"),System.Drawing.Image)
		Me.label13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label13.Location = New System.Drawing.Point(362, 227)
		Me.label13.Name = "label13"
		Me.label13.Size = New System.Drawing.Size(54, 14)
		Me.label13.TabIndex = 79
		Me.label13.Text = "(Optional)"
		'label14
		Me.label14.AutoSize = true
		Me.label14.BackColor = System.Drawing.Color.Transparent
		Me.label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label14.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label14.Image = CType(resources.GetObject("label14.Image"),System.Drawing.Image)
		Me.label14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label14.Location = New System.Drawing.Point(205, 860)
		Me.label14.Name = "label14"
		Me.label14.Size = New System.Drawing.Size(49, 14)
		Me.label14.TabIndex = 92
		Me.label14.Text = "#FFFFFF"
		AddHandler Me.label14.TextChanged, AddressOf Me.Label14TextChanged
		'button4
		Me.button4.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.button4.BackgroundImage = CType(resources.GetObject("button4.BackgroundImage"),System.Drawing.Image)
		Me.button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(79,Byte),Integer), CType(CType(79,Byte),Integer), CType(CType(79,Byte),Integer))
		Me.button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.button4.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.button4.Location = New System.Drawing.Point(504, 72)
		Me.button4.Name = "button4"
		Me.button4.Size = New System.Drawing.Size(40, 26)
		Me.button4.TabIndex = 85
		Me.button4.TabStop = false
		Me.button4.Text = "Text"
		Me.button4.UseVisualStyleBackColor = false
		AddHandler Me.button4.Click, AddressOf Me.Button4Click
		'label15
		Me.label15.AutoSize = true
		Me.label15.BackColor = System.Drawing.Color.Transparent
		Me.label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label15.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label15.Image = CType(resources.GetObject("label15.Image"),System.Drawing.Image)
		Me.label15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label15.Location = New System.Drawing.Point(138, 860)
		Me.label15.Name = "label15"
		Me.label15.Size = New System.Drawing.Size(61, 14)
		Me.label15.TabIndex = 86
		Me.label15.Text = "Text Color: "
		'PelleraCPVariable
		Me.PelleraCPVariable.Location = New System.Drawing.Point(274, 701)
		Me.PelleraCPVariable.Name = "PelleraCPVariable"
		Me.PelleraCPVariable.Size = New System.Drawing.Size(158, 22)
		Me.PelleraCPVariable.TabIndex = 93
		Me.PelleraCPVariable.Text = "PelleraCPV"
		'BEditTile
		Me.BEditTile.BackColor = System.Drawing.Color.Transparent
		Me.BEditTile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.BEditTile.Location = New System.Drawing.Point(592, 17)
		Me.BEditTile.Name = "BEditTile"
		Me.BEditTile.Size = New System.Drawing.Size(28, 28)
		Me.BEditTile.TabIndex = 94
		Me.BEditTile.TabStop = false
		AddHandler Me.BEditTile.Click, AddressOf Me.BEditTileClick
		AddHandler Me.BEditTile.MouseEnter, AddressOf Me.BEditTileMouseEnter
		AddHandler Me.BEditTile.MouseLeave, AddressOf Me.BEditTileMouseLeave
		AddHandler Me.BEditTile.MouseHover, AddressOf Me.BEditTileMouseHover
		'BConvShort
		Me.BConvShort.BackColor = System.Drawing.Color.Transparent
		Me.BConvShort.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.BConvShort.Location = New System.Drawing.Point(626, 17)
		Me.BConvShort.Name = "BConvShort"
		Me.BConvShort.Size = New System.Drawing.Size(28, 28)
		Me.BConvShort.TabIndex = 95
		Me.BConvShort.TabStop = false
		AddHandler Me.BConvShort.Click, AddressOf Me.BConvShortClick
		AddHandler Me.BConvShort.MouseEnter, AddressOf Me.BConvShortMouseEnter
		AddHandler Me.BConvShort.MouseLeave, AddressOf Me.BConvShortMouseLeave
		AddHandler Me.BConvShort.MouseHover, AddressOf Me.BConvShortMouseHover
		'PelleraMMenu
		Me.PelleraMMenu.Location = New System.Drawing.Point(274, 723)
		Me.PelleraMMenu.Name = "PelleraMMenu"
		Me.PelleraMMenu.Size = New System.Drawing.Size(158, 22)
		Me.PelleraMMenu.TabIndex = 96
		Me.PelleraMMenu.Text = "1"
		AddHandler Me.PelleraMMenu.TextChanged, AddressOf Me.PelleraMMenuTextChanged
		'QuickListManager
		Me.QuickListManager.BackColor = System.Drawing.Color.Transparent
		Me.QuickListManager.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.QuickListManager.Location = New System.Drawing.Point(660, 17)
		Me.QuickListManager.Name = "QuickListManager"
		Me.QuickListManager.Size = New System.Drawing.Size(28, 28)
		Me.QuickListManager.TabIndex = 97
		Me.QuickListManager.TabStop = false
		AddHandler Me.QuickListManager.Click, AddressOf Me.QuickListManagerClick
		AddHandler Me.QuickListManager.MouseEnter, AddressOf Me.QuickListManagerMouseEnter
		AddHandler Me.QuickListManager.MouseLeave, AddressOf Me.QuickListManagerMouseLeave
		AddHandler Me.QuickListManager.MouseHover, AddressOf Me.QuickListManagerMouseHover
		'BtnElimina
		Me.BtnElimina.BackColor = System.Drawing.Color.Transparent
		Me.BtnElimina.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.BtnElimina.Location = New System.Drawing.Point(851, 480)
		Me.BtnElimina.Name = "BtnElimina"
		Me.BtnElimina.Size = New System.Drawing.Size(32, 32)
		Me.BtnElimina.TabIndex = 98
		Me.BtnElimina.TabStop = false
		AddHandler Me.BtnElimina.Click, AddressOf Me.BtnEliminaClick
		AddHandler Me.BtnElimina.MouseEnter, AddressOf Me.PictureBox19MouseEnter
		AddHandler Me.BtnElimina.MouseLeave, AddressOf Me.PictureBox19MouseLeave
		AddHandler Me.BtnElimina.MouseHover, AddressOf Me.PictureBox19MouseHover
		'SpecialItemsList
		Me.SpecialItemsList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.SpecialItemsList.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.SpecialItemsList.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.SpecialItemsList.FormattingEnabled = true
		Me.SpecialItemsList.IntegralHeight = false
		Me.SpecialItemsList.Items.AddRange(New Object() {"Action Center", "All Apps (Search)", "Calculator", "Command Prompt", "Computer", "Control Panel", "Control Panel (Icons View)", "Desktop", "Disk Defragmenter", "Games", "Libraries", "Libraries - Downloads", "Libraries - Music", "Libraries - Picture", "Libraries - Videos", "Notepad", "ValleDor", "Paint", "Programs", "Recycle Bin", "Regedit", "Run Dialog", "Task Manager", "Windows Defender", "Windows Firewall", "Windows Update", "Power - Hibernate", "Power - Lock", "Power - Restart", "Power - Shut Down", "Power - Shut Down (Hybrid)", "Power - Sleep"})
		Me.SpecialItemsList.Location = New System.Drawing.Point(592, 99)
		Me.SpecialItemsList.Name = "SpecialItemsList"
		Me.SpecialItemsList.ScrollAlwaysVisible = true
		Me.SpecialItemsList.Size = New System.Drawing.Size(291, 413)
		Me.SpecialItemsList.TabIndex = 100
		Me.SpecialItemsList.Visible = false
		AddHandler Me.SpecialItemsList.SelectedValueChanged, AddressOf Me.SpecialItemsListSelectedValueChanged
		'SpecialItemsListTemp
		Me.SpecialItemsListTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.SpecialItemsListTemp.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.SpecialItemsListTemp.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.SpecialItemsListTemp.FormattingEnabled = true
		Me.SpecialItemsListTemp.Items.AddRange(New Object() {"Action Center.._ValleDor.._shell:::{BB64F8A7-BEE7-4E1A-AB8D-7D8273F7FDB6}.._ValleDor.._.._ValleDor.._#3447B8.._ValleDor.._Action_Center.._ValleDor.._#FFFFFF", "All Apps.._ValleDor.._shell:::{2559a1f8-21d7-11d4-bdaf-00c04f60b9f0}.._ValleDor.._.._ValleDor.._#00A9EC.._ValleDor.._All_Apps.._ValleDor.._#FFFFFF", "Calculator.._ValleDor.._SYS32\calc.exe.._ValleDor.._.._ValleDor.._#2594E9.._ValleDor.._Calculator.._ValleDor.._#FFFFFF", "Command Prompt.._ValleDor.._SYS32\cmd.exe.._ValleDor.._.._ValleDor.._#424041.._ValleDor.._Comman" & _ 
		"dPrompt.._ValleDor.._#FFFFFF", "Computer.._ValleDor.._shell:::{20D04FE0-3AEA-1069-A2D8-08002B30309D}.._ValleDor.._.._ValleDor.._#00A9EC.._ValleDor.._Computer.._ValleDor.._#FFFFFF", "Control Panel.._ValleDor.._shell:::{26EE0668-A00A-44D7-9371-BEB064C98683}.._ValleDor.._.._ValleDor.._#1F9EFF.._ValleDor.._ControlPanel.._ValleDor.._#FFFFFF", "Control Panel.._ValleDor.._shell:::{21EC2020-3AEA-1069-A2DD-08002B30309D}.._ValleDor.._.._ValleDor.._#1F9EFF.._ValleDor.._ControlPanel.._ValleDor.._#FFFFFF", "Desktop.._ValleDor.._OBLYAPPLAUNCHER.._ValleDor.._.._ValleDor.._#4817B6.._ValleDor.._Desktop.._ValleDor.._#FFFFFF", "Disk Defragmenter.._ValleDor.._SYS32\dfrgui.exe.._ValleDor.._.._ValleDor.._#E4696A.._ValleDor.._DiskDefragmenter.._ValleDor.._#FFFFFF", "Games.._ValleDor.._shell:games.._ValleDor.._.._ValleDor.._#00A9EC.._ValleDor.._Games.._ValleDor.._#FFFFFF", "Libraries.._ValleDor.._shell:::{031E4825-7B94-4dc3-B131-E946B44C8DD5}.._ValleDor.._.._ValleDor.._#F4BF2F.._ValleDor.._Libraries.._ValleDor.._#424242", "Downloads.._ValleDor.._shell:Downloads.._ValleDor.._.._ValleDor.._#00A9EC.._ValleDor.._Download" & _ 
		"s.._ValleDor.._#FFFFFF", "Music.._ValleDor.._shell:My Music.._ValleDor.._.._ValleDor.._#D24826.._ValleDor.._Musica.._ValleDor.._#FFFFFF", "Picture.._ValleDor.._shell:My Pictures.._ValleDor.._.._ValleDor.._#0A59C2.._ValleDor.._Pictures.._ValleDor.._#FFFFFF", "Videos.._ValleDor.._shell:My Video.._ValleDor.._.._ValleDor.._#AD193E.._ValleDor.._Videos.._ValleDor.._#FFFFFF", "Notepad.._ValleDor.._SYS32\notepad.exe.._ValleDor.._.._ValleDor.._#03AEDA.._ValleDor.._Notepad.._ValleDor.._#FFFFFF", "ValleDor.._ValleDor.._CURRPOSITION.._ValleDor.._.._ValleDor.._#222222.._ValleDor.._ValleDor.._ValleDor.._#FFFFFF", "Paint.._ValleDor.._SYS32\mspaint.exe.._ValleDor.._.._ValleDor.._#00A8EC.._ValleDor.._Paint.._ValleDor.._#FFFFFF", "Programs.._ValleDor.._shell:::{7b81be6a-ce2b-4676-a29e-eb907a5126c5}.._ValleDor.._.._ValleDor.._#" & _ 
		"1D86EA.._ValleDor.._Programs.._ValleDor.._#FFFFFF", "Recycle Bin.._ValleDor.._shell:RecycleBinFolder.._ValleDor.._.._ValleDor.._#00A9EC.._ValleDor.._Recycle.._ValleDor.._#FFFFFF", "Regedit.._ValleDor.._WIN\regedit.exe.._ValleDor.._.._ValleDor.._#008B8E.._ValleDor.._RegEdit.._ValleDor.._#FFFFFF", "Run Dialog.._ValleDor.._shell:::{2559a1f3-21d7-11d4-bdaf-00c04f60b9f0}.._ValleDor.._.._ValleDor.._#457BE5.._ValleDor.._Run.._ValleDor.._#FFFFFF", "Task Manager.._ValleDor.._SYS32\taskmgr.exe.._ValleDor.._.._ValleDor.._#00A9EC.._ValleDor.._TaskManager.._ValleDor.._#FFFFFF", "Windows Defender.._ValleDor.._shell:::{D8559EB9-20C0-410E-BEDA-7ED416AECC2A}.._ValleDor.._.._ValleDor.._#7B8086.._ValleDor.._WindowsDefender.._ValleDor.._#FFFFFF", "Windows Firewall.._ValleDor.._shell:::{4026492F-2F69-46B8-B9BF-5654FC07E4" & _ 
		"23}.._ValleDor.._.._ValleDor.._#B44427.._ValleDor.._WindowsFirewall.._ValleDor.._#FFFFFF", "Windows Update.._ValleDor.._shell:::{36eef7db-88ad-4e81-ad49-0e313f0c35f8}.._ValleDor.._.._ValleDor.._#03AEDA.._ValleDor.._WindowsUpdate.._ValleDor.._#FFFFFF", "Hibernate.._ValleDor.._SYS32\rundll32.exe.._ValleDor.._PowrProf.dll,SetSuspendState.._ValleDor.._#3C0F7B.._ValleDor.._Hibernate.._ValleDor.._#FFFFFF", "Lock.._ValleDor.._SYS32\rundll32.exe.._ValleDor.._user32.dll,LockWorkStation.._ValleDor.._#FFC500.._ValleDor.._Lock.._ValleDor.._#424242", "Restart.._ValleDor.._SYS32\shutdown.exe.._ValleDor.._-R -t 00.._ValleDor.._#009F3C.._ValleDor.._Restart.._ValleDor.._#FFFFFF", "Shut Down.._ValleDor.._SYS32\shutdown.exe.._ValleDor.._-s -t 00.._ValleDor.._#DF0024.._ValleDor.._ShutDown.._ValleDor.._#FFFFFF", "Shut Down.._ValleDor.._SYS32\shutdown.exe.._ValleDor.._-S -hybrid -F -T 00 -C """ & _ 
		"Hybrid Shut Down made with ValleDor"".._ValleDor.._#DF0024.._ValleDor.._ShutDown.._ValleDor.._#FFFFFF", "Sleep.._ValleDor.._SYS32\rundll32.exe.._ValleDor.._powrprof.dll,SetSuspendState 0,1,0.._ValleDor.._#4C09A6.._ValleDor.._Sleep.._ValleDor.._#FFFFFF"})
		Me.SpecialItemsListTemp.Location = New System.Drawing.Point(536, 637)
		Me.SpecialItemsListTemp.Name = "SpecialItemsListTemp"
		Me.SpecialItemsListTemp.ScrollAlwaysVisible = true
		Me.SpecialItemsListTemp.Size = New System.Drawing.Size(247, 41)
		Me.SpecialItemsListTemp.TabIndex = 102
		Me.SpecialItemsListTemp.TabStop = false
		Me.SpecialItemsListTemp.Visible = false
		'DonateButton
		Me.DonateButton.BackColor = System.Drawing.Color.Transparent
		Me.DonateButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.DonateButton.Location = New System.Drawing.Point(855, 17)
		Me.DonateButton.Name = "DonateButton"
		Me.DonateButton.Size = New System.Drawing.Size(28, 28)
		Me.DonateButton.TabIndex = 105
		Me.DonateButton.TabStop = false
		AddHandler Me.DonateButton.Click, AddressOf Me.DonateButtonClick
		AddHandler Me.DonateButton.MouseEnter, AddressOf Me.DonateButtonMouseEnter
		AddHandler Me.DonateButton.MouseLeave, AddressOf Me.DonateButtonMouseLeave
		AddHandler Me.DonateButton.MouseHover, AddressOf Me.DonateButtonMouseHover
		'BottoneWinApp
		Me.BottoneWinApp.BackColor = System.Drawing.Color.Transparent
		Me.BottoneWinApp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.BottoneWinApp.Location = New System.Drawing.Point(694, 17)
		Me.BottoneWinApp.Name = "BottoneWinApp"
		Me.BottoneWinApp.Size = New System.Drawing.Size(28, 28)
		Me.BottoneWinApp.TabIndex = 106
		Me.BottoneWinApp.TabStop = false
		AddHandler Me.BottoneWinApp.Click, AddressOf Me.BottoneWinAppClick
		AddHandler Me.BottoneWinApp.MouseEnter, AddressOf Me.BottoneWinAppMouseEnter
		AddHandler Me.BottoneWinApp.MouseLeave, AddressOf Me.BottoneWinAppMouseLeave
		AddHandler Me.BottoneWinApp.MouseHover, AddressOf Me.BottoneWinAppMouseHover
		'WindowsAppList
		Me.WindowsAppList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.WindowsAppList.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.WindowsAppList.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.WindowsAppList.FormattingEnabled = true
		Me.WindowsAppList.IntegralHeight = false
		Me.WindowsAppList.Location = New System.Drawing.Point(592, 99)
		Me.WindowsAppList.Margin = New System.Windows.Forms.Padding(0)
		Me.WindowsAppList.Name = "WindowsAppList"
		Me.WindowsAppList.ScrollAlwaysVisible = true
		Me.WindowsAppList.Size = New System.Drawing.Size(291, 330)
		Me.WindowsAppList.TabIndex = 107
		Me.WindowsAppList.Visible = false
		AddHandler Me.WindowsAppList.SelectedIndexChanged, AddressOf Me.WindowsAppListSelectedIndexChanged
		'CreateShortcutWinApp
		Me.CreateShortcutWinApp.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.CreateShortcutWinApp.BackgroundImage = CType(resources.GetObject("CreateShortcutWinApp.BackgroundImage"),System.Drawing.Image)
		Me.CreateShortcutWinApp.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.CreateShortcutWinApp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.CreateShortcutWinApp.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.CreateShortcutWinApp.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.CreateShortcutWinApp.Location = New System.Drawing.Point(592, 437)
		Me.CreateShortcutWinApp.Name = "CreateShortcutWinApp"
		Me.CreateShortcutWinApp.Size = New System.Drawing.Size(291, 34)
		Me.CreateShortcutWinApp.TabIndex = 108
		Me.CreateShortcutWinApp.TabStop = false
		Me.CreateShortcutWinApp.Text = "Create shortcut on desktop"
		Me.CreateShortcutWinApp.UseVisualStyleBackColor = false
		Me.CreateShortcutWinApp.Visible = false
		AddHandler Me.CreateShortcutWinApp.Click, AddressOf Me.CreateShortcutWinAppClick
		'WindowsAppListTemp
		Me.WindowsAppListTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.WindowsAppListTemp.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.WindowsAppListTemp.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.WindowsAppListTemp.FormattingEnabled = true
		Me.WindowsAppListTemp.Location = New System.Drawing.Point(536, 684)
		Me.WindowsAppListTemp.Name = "WindowsAppListTemp"
		Me.WindowsAppListTemp.ScrollAlwaysVisible = true
		Me.WindowsAppListTemp.Size = New System.Drawing.Size(247, 41)
		Me.WindowsAppListTemp.TabIndex = 109
		Me.WindowsAppListTemp.TabStop = false
		Me.WindowsAppListTemp.Visible = false
		'textBox12
		Me.textBox12.Location = New System.Drawing.Point(274, 543)
		Me.textBox12.Multiline = true
		Me.textBox12.Name = "textBox12"
		Me.textBox12.ReadOnly = true
		Me.textBox12.Size = New System.Drawing.Size(256, 20)
		Me.textBox12.TabIndex = 110
		Me.textBox12.TabStop = false
		Me.textBox12.Text = resources.GetString("textBox12.Text")
		Me.textBox12.Visible = false
		Me.textBox12.WordWrap = false
		'checkBox4
		Me.checkBox4.AutoSize = true
		Me.checkBox4.BackColor = System.Drawing.Color.Transparent
		Me.checkBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.checkBox4.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.checkBox4.Location = New System.Drawing.Point(245, 453)
		Me.checkBox4.Name = "checkBox4"
		Me.checkBox4.Size = New System.Drawing.Size(102, 20)
		Me.checkBox4.TabIndex = 112
		Me.checkBox4.TabStop = false
		Me.checkBox4.Text = "Back to Start"
		Me.checkBox4.UseVisualStyleBackColor = false
		'button5
		Me.button5.Location = New System.Drawing.Point(274, 780)
		Me.button5.Name = "button5"
		Me.button5.Size = New System.Drawing.Size(101, 23)
		Me.button5.TabIndex = 113
		Me.button5.TabStop = false
		Me.button5.Text = "PeldenexOT"
		Me.button5.UseVisualStyleBackColor = true
		AddHandler Me.button5.Click, AddressOf Me.Button5Click
		'Virgoletta
		Me.Virgoletta.Location = New System.Drawing.Point(335, 748)
		Me.Virgoletta.Name = "Virgoletta"
		Me.Virgoletta.ReadOnly = true
		Me.Virgoletta.Size = New System.Drawing.Size(22, 20)
		Me.Virgoletta.TabIndex = 114
		Me.Virgoletta.TabStop = false
		Me.Virgoletta.Text = """"
		Me.Virgoletta.Visible = false
		'WinAppDefault
		Me.WinAppDefault.Location = New System.Drawing.Point(274, 621)
		Me.WinAppDefault.Multiline = true
		Me.WinAppDefault.Name = "WinAppDefault"
		Me.WinAppDefault.ReadOnly = true
		Me.WinAppDefault.Size = New System.Drawing.Size(158, 19)
		Me.WinAppDefault.TabIndex = 115
		Me.WinAppDefault.TabStop = false
		Me.WinAppDefault.Text = "Args = WScript.Arguments.Count"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"If Args <"& _ 
		" 1 then"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  WScript.Quit"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"end If"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Set objShell "& _ 
		"= CreateObject(""Wscript.Shell"")"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"objShell.Run WScript.Arguments.Item(0)"
		Me.WinAppDefault.Visible = false
		Me.WinAppDefault.WordWrap = false
		'PelleraSingleInstanceResources
		Me.PelleraSingleInstanceResources.Location = New System.Drawing.Point(274, 569)
		Me.PelleraSingleInstanceResources.Multiline = true
		Me.PelleraSingleInstanceResources.Name = "PelleraSingleInstanceResources"
		Me.PelleraSingleInstanceResources.ReadOnly = true
		Me.PelleraSingleInstanceResources.Size = New System.Drawing.Size(256, 20)
		Me.PelleraSingleInstanceResources.TabIndex = 116
		Me.PelleraSingleInstanceResources.TabStop = false
		Me.PelleraSingleInstanceResources.Text = resources.GetString("PelleraSingleInstanceResources.Text")
		Me.PelleraSingleInstanceResources.Visible = false
		Me.PelleraSingleInstanceResources.WordWrap = false
		'LauncherResources
		Me.LauncherResources.Location = New System.Drawing.Point(12, 569)
		Me.LauncherResources.Multiline = true
		Me.LauncherResources.Name = "LauncherResources"
		Me.LauncherResources.ReadOnly = true
		Me.LauncherResources.Size = New System.Drawing.Size(256, 114)
		Me.LauncherResources.TabIndex = 117
		Me.LauncherResources.TabStop = false
		Me.LauncherResources.Text = resources.GetString("LauncherResources.Text")
		Me.LauncherResources.Visible = false
		Me.LauncherResources.WordWrap = false
		'RunAsAdmin2
		Me.RunAsAdmin2.Location = New System.Drawing.Point(12, 727)
		Me.RunAsAdmin2.Multiline = true
		Me.RunAsAdmin2.Name = "RunAsAdmin2"
		Me.RunAsAdmin2.ReadOnly = true
		Me.RunAsAdmin2.Size = New System.Drawing.Size(81, 37)
		Me.RunAsAdmin2.TabIndex = 118
		Me.RunAsAdmin2.TabStop = false
		Me.RunAsAdmin2.Text = resources.GetString("RunAsAdmin2.Text")
		Me.RunAsAdmin2.Visible = false
		Me.RunAsAdmin2.WordWrap = false
		'RunAsAdmin3
		Me.RunAsAdmin3.Location = New System.Drawing.Point(12, 770)
		Me.RunAsAdmin3.Multiline = true
		Me.RunAsAdmin3.Name = "RunAsAdmin3"
		Me.RunAsAdmin3.ReadOnly = true
		Me.RunAsAdmin3.Size = New System.Drawing.Size(81, 33)
		Me.RunAsAdmin3.TabIndex = 119
		Me.RunAsAdmin3.TabStop = false
		Me.RunAsAdmin3.Text = resources.GetString("RunAsAdmin3.Text")
		Me.RunAsAdmin3.Visible = false
		Me.RunAsAdmin3.WordWrap = false
		'SingleInstance2
		Me.SingleInstance2.Location = New System.Drawing.Point(99, 727)
		Me.SingleInstance2.Multiline = true
		Me.SingleInstance2.Name = "SingleInstance2"
		Me.SingleInstance2.ReadOnly = true
		Me.SingleInstance2.Size = New System.Drawing.Size(81, 37)
		Me.SingleInstance2.TabIndex = 120
		Me.SingleInstance2.TabStop = false
		Me.SingleInstance2.Text = resources.GetString("SingleInstance2.Text")
		Me.SingleInstance2.Visible = false
		Me.SingleInstance2.WordWrap = false
		'SingleInstance3
		Me.SingleInstance3.Location = New System.Drawing.Point(99, 770)
		Me.SingleInstance3.Multiline = true
		Me.SingleInstance3.Name = "SingleInstance3"
		Me.SingleInstance3.ReadOnly = true
		Me.SingleInstance3.Size = New System.Drawing.Size(81, 33)
		Me.SingleInstance3.TabIndex = 121
		Me.SingleInstance3.TabStop = false
		Me.SingleInstance3.Text = "End If"
		Me.SingleInstance3.Visible = false
		Me.SingleInstance3.WordWrap = false
		'BackToStart1
		Me.BackToStart1.Location = New System.Drawing.Point(187, 689)
		Me.BackToStart1.Multiline = true
		Me.BackToStart1.Name = "BackToStart1"
		Me.BackToStart1.ReadOnly = true
		Me.BackToStart1.Size = New System.Drawing.Size(81, 55)
		Me.BackToStart1.TabIndex = 122
		Me.BackToStart1.TabStop = false
		Me.BackToStart1.Text = ", 1, True"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"objShell.AppActivate ""Program Manage"""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"objShell.SendKeys "&Global.Microsoft.VisualBasic.ChrW(34)&"^{ESCAP"& _ 
		"E}"""
		Me.BackToStart1.Visible = false
		Me.BackToStart1.WordWrap = false
		'RunAsAdmin1
		Me.RunAsAdmin1.Location = New System.Drawing.Point(12, 689)
		Me.RunAsAdmin1.Multiline = true
		Me.RunAsAdmin1.Name = "RunAsAdmin1"
		Me.RunAsAdmin1.ReadOnly = true
		Me.RunAsAdmin1.Size = New System.Drawing.Size(81, 31)
		Me.RunAsAdmin1.TabIndex = 123
		Me.RunAsAdmin1.TabStop = false
		Me.RunAsAdmin1.Text = "sCurPathLauncher = WScript.ScriptFullName"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)
		Me.RunAsAdmin1.Visible = false
		Me.RunAsAdmin1.WordWrap = false
		'SingleInstance1
		Me.SingleInstance1.Location = New System.Drawing.Point(99, 689)
		Me.SingleInstance1.Multiline = true
		Me.SingleInstance1.Name = "SingleInstance1"
		Me.SingleInstance1.ReadOnly = true
		Me.SingleInstance1.Size = New System.Drawing.Size(81, 31)
		Me.SingleInstance1.TabIndex = 124
		Me.SingleInstance1.TabStop = false
		Me.SingleInstance1.Text = "Set objNet = CreateObject(""WScript.NetWork"") "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Set colProcessList = GetObje"& _ 
		"ct(""Winmgmts:"").ExecQuery (""Select * from Win32_Process"")"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)
		Me.SingleInstance1.Visible = false
		Me.SingleInstance1.WordWrap = false
		'checkBox5
		Me.checkBox5.AutoSize = true
		Me.checkBox5.BackColor = System.Drawing.Color.Transparent
		Me.checkBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.checkBox5.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.checkBox5.Location = New System.Drawing.Point(458, 453)
		Me.checkBox5.Name = "checkBox5"
		Me.checkBox5.Size = New System.Drawing.Size(110, 20)
		Me.checkBox5.TabIndex = 125
		Me.checkBox5.TabStop = false
		Me.checkBox5.Text = "Hide program"
		Me.checkBox5.UseVisualStyleBackColor = false
		'HideProgram1
		Me.HideProgram1.Location = New System.Drawing.Point(187, 750)
		Me.HideProgram1.Multiline = true
		Me.HideProgram1.Name = "HideProgram1"
		Me.HideProgram1.ReadOnly = true
		Me.HideProgram1.Size = New System.Drawing.Size(81, 53)
		Me.HideProgram1.TabIndex = 126
		Me.HideProgram1.TabStop = false
		Me.HideProgram1.Text = ", 0, False"
		Me.HideProgram1.Visible = false
		Me.HideProgram1.WordWrap = false
		'BottoneSettings
		Me.BottoneSettings.BackColor = System.Drawing.Color.Transparent
		Me.BottoneSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.BottoneSettings.Location = New System.Drawing.Point(311, 17)
		Me.BottoneSettings.Name = "BottoneSettings"
		Me.BottoneSettings.Size = New System.Drawing.Size(28, 28)
		Me.BottoneSettings.TabIndex = 127
		Me.BottoneSettings.TabStop = false
		AddHandler Me.BottoneSettings.Click, AddressOf Me.BottoneSettingsClick
		AddHandler Me.BottoneSettings.MouseEnter, AddressOf Me.BottoneSettingsMouseEnter
		AddHandler Me.BottoneSettings.MouseLeave, AddressOf Me.BottoneSettingsMouseLeave
		AddHandler Me.BottoneSettings.MouseHover, AddressOf Me.BottoneSettingsMouseHover
		'AfterLoad
		Me.AfterLoad.Interval = 1
		AddHandler Me.AfterLoad.Tick, AddressOf Me.AfterLoadTick
		'ARM_LauncherRES
		Me.ARM_LauncherRES.Location = New System.Drawing.Point(274, 595)
		Me.ARM_LauncherRES.Multiline = true
		Me.ARM_LauncherRES.Name = "ARM_LauncherRES"
		Me.ARM_LauncherRES.ReadOnly = true
		Me.ARM_LauncherRES.Size = New System.Drawing.Size(256, 20)
		Me.ARM_LauncherRES.TabIndex = 128
		Me.ARM_LauncherRES.TabStop = false
		Me.ARM_LauncherRES.Text = resources.GetString("ARM_LauncherRES.Text")
		Me.ARM_LauncherRES.Visible = false
		Me.ARM_LauncherRES.WordWrap = false
		'backgroundWorker1
		AddHandler Me.backgroundWorker1.DoWork, AddressOf Me.BackgroundWorker1DoWork
		AddHandler Me.backgroundWorker1.RunWorkerCompleted, AddressOf Me.BackgroundWorker1RunWorkerCompleted
		'CreateTaskBarApp
		Me.CreateTaskBarApp.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.CreateTaskBarApp.BackgroundImage = CType(resources.GetObject("CreateTaskBarApp.BackgroundImage"),System.Drawing.Image)
		Me.CreateTaskBarApp.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.CreateTaskBarApp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.CreateTaskBarApp.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.CreateTaskBarApp.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.CreateTaskBarApp.Location = New System.Drawing.Point(592, 477)
		Me.CreateTaskBarApp.Name = "CreateTaskBarApp"
		Me.CreateTaskBarApp.Size = New System.Drawing.Size(291, 34)
		Me.CreateTaskBarApp.TabIndex = 129
		Me.CreateTaskBarApp.TabStop = false
		Me.CreateTaskBarApp.Text = "Create shortcut on taskbar"
		Me.CreateTaskBarApp.UseVisualStyleBackColor = false
		Me.CreateTaskBarApp.Visible = false
		AddHandler Me.CreateTaskBarApp.Click, AddressOf Me.CreateTaskBarAppClick
		'AutoRefresh
		Me.AutoRefresh.Interval = 1
		AddHandler Me.AutoRefresh.Tick, AddressOf Me.AutoRefreshTick
		'pictureBox19
		Me.pictureBox19.BackColor = System.Drawing.Color.Transparent
		Me.pictureBox19.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.pictureBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pictureBox19.Location = New System.Drawing.Point(12, 809)
		Me.pictureBox19.Name = "pictureBox19"
		Me.pictureBox19.Size = New System.Drawing.Size(120, 120)
		Me.pictureBox19.TabIndex = 130
		Me.pictureBox19.TabStop = false
		Me.pictureBox19.Visible = false
		'pictureBox20
		Me.pictureBox20.BackColor = System.Drawing.Color.Transparent
		Me.pictureBox20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.pictureBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pictureBox20.Location = New System.Drawing.Point(138, 809)
		Me.pictureBox20.Name = "pictureBox20"
		Me.pictureBox20.Size = New System.Drawing.Size(30, 30)
		Me.pictureBox20.TabIndex = 131
		Me.pictureBox20.TabStop = false
		Me.pictureBox20.Visible = false
		'SquareTile_Preview
		Me.SquareTile_Preview.BackColor = System.Drawing.SystemColors.AppWorkspace
		Me.SquareTile_Preview.Cursor = System.Windows.Forms.Cursors.Cross
		Me.SquareTile_Preview.Location = New System.Drawing.Point(17, 94)
		Me.SquareTile_Preview.Name = "SquareTile_Preview"
		Me.SquareTile_Preview.Size = New System.Drawing.Size(100, 100)
		Me.SquareTile_Preview.TabIndex = 132
		Me.SquareTile_Preview.TabStop = false
		AddHandler Me.SquareTile_Preview.Paint, AddressOf Me.SquareTile_PreviewPaint
		AddHandler Me.SquareTile_Preview.MouseEnter, AddressOf Me.SquareTile_PreviewMouseEnter
		AddHandler Me.SquareTile_Preview.MouseLeave, AddressOf Me.SquareTile_PreviewMouseLeave
		AddHandler Me.SquareTile_Preview.MouseUp, AddressOf Me.SquareTile_PreviewMouseUp
		'TinyTile_Preview
		Me.TinyTile_Preview.BackColor = System.Drawing.SystemColors.AppWorkspace
		Me.TinyTile_Preview.Cursor = System.Windows.Forms.Cursors.Cross
		Me.TinyTile_Preview.Location = New System.Drawing.Point(126, 146)
		Me.TinyTile_Preview.Name = "TinyTile_Preview"
		Me.TinyTile_Preview.Size = New System.Drawing.Size(48, 48)
		Me.TinyTile_Preview.TabIndex = 133
		Me.TinyTile_Preview.TabStop = false
		AddHandler Me.TinyTile_Preview.Paint, AddressOf Me.TinyTile_PreviewPaint
		AddHandler Me.TinyTile_Preview.MouseEnter, AddressOf Me.TinyTile_PreviewMouseEnter
		AddHandler Me.TinyTile_Preview.MouseLeave, AddressOf Me.TinyTile_PreviewMouseLeave
		AddHandler Me.TinyTile_Preview.MouseUp, AddressOf Me.TinyTile_PreviewMouseUp
		'WideTile_Preview
		Me.WideTile_Preview.BackColor = System.Drawing.SystemColors.AppWorkspace
		Me.WideTile_Preview.Cursor = System.Windows.Forms.Cursors.Cross
		Me.WideTile_Preview.Location = New System.Drawing.Point(17, 199)
		Me.WideTile_Preview.Name = "WideTile_Preview"
		Me.WideTile_Preview.Size = New System.Drawing.Size(207, 100)
		Me.WideTile_Preview.TabIndex = 134
		Me.WideTile_Preview.TabStop = false
		AddHandler Me.WideTile_Preview.Paint, AddressOf Me.WideTile_PreviewPaint
		AddHandler Me.WideTile_Preview.MouseEnter, AddressOf Me.WideTile_PreviewMouseEnter
		AddHandler Me.WideTile_Preview.MouseLeave, AddressOf Me.WideTile_PreviewMouseLeave
		AddHandler Me.WideTile_Preview.MouseUp, AddressOf Me.WideTile_PreviewMouseUp
		'pictureBox21
		Me.pictureBox21.BackColor = System.Drawing.SystemColors.AppWorkspace
		Me.pictureBox21.Cursor = System.Windows.Forms.Cursors.Cross
		Me.pictureBox21.Location = New System.Drawing.Point(17, 305)
		Me.pictureBox21.Name = "pictureBox21"
		Me.pictureBox21.Size = New System.Drawing.Size(207, 207)
		Me.pictureBox21.TabIndex = 135
		Me.pictureBox21.TabStop = false
		AddHandler Me.pictureBox21.Paint, AddressOf Me.PictureBox21Paint
		AddHandler Me.pictureBox21.MouseEnter, AddressOf Me.PictureBox21MouseEnter
		AddHandler Me.pictureBox21.MouseLeave, AddressOf Me.PictureBox21MouseLeave
		AddHandler Me.pictureBox21.MouseUp, AddressOf Me.PictureBox21MouseUp
		'label10
		Me.label10.AutoSize = true
		Me.label10.BackColor = System.Drawing.Color.Transparent
		Me.label10.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label10.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label10.Image = CType(resources.GetObject("label10.Image"),System.Drawing.Image)
		Me.label10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label10.Location = New System.Drawing.Point(426, 52)
		Me.label10.Name = "label10"
		Me.label10.Size = New System.Drawing.Size(58, 18)
		Me.label10.TabIndex = 136
		Me.label10.Text = "Colors:"
		'label2
		Me.label2.AutoSize = true
		Me.label2.BackColor = System.Drawing.Color.Transparent
		Me.label2.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label2.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label2.Image = CType(resources.GetObject("label2.Image"),System.Drawing.Image)
		Me.label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label2.Location = New System.Drawing.Point(243, 269)
		Me.label2.Name = "label2"
		Me.label2.Size = New System.Drawing.Size(110, 18)
		Me.label2.TabIndex = 138
		Me.label2.Text = "Tile Tiny Image"
		'label16
		Me.label16.AutoSize = true
		Me.label16.BackColor = System.Drawing.Color.Transparent
		Me.label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label16.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label16.Image = CType(resources.GetObject("label16.Image"),System.Drawing.Image)
		Me.label16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label16.Location = New System.Drawing.Point(351, 273)
		Me.label16.Name = "label16"
		Me.label16.Size = New System.Drawing.Size(104, 14)
		Me.label16.TabIndex = 140
		Me.label16.Text = "(Windows 8.1 Only)"
		'TinyTileImageBrowse
		Me.TinyTileImageBrowse.BackColor = System.Drawing.Color.Transparent
		Me.TinyTileImageBrowse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.TinyTileImageBrowse.Enabled = false
		Me.TinyTileImageBrowse.Location = New System.Drawing.Point(545, 287)
		Me.TinyTileImageBrowse.Name = "TinyTileImageBrowse"
		Me.TinyTileImageBrowse.Size = New System.Drawing.Size(28, 28)
		Me.TinyTileImageBrowse.TabIndex = 139
		Me.TinyTileImageBrowse.TabStop = false
		AddHandler Me.TinyTileImageBrowse.Click, AddressOf Me.TinyTileImageBrowseClick
		AddHandler Me.TinyTileImageBrowse.MouseEnter, AddressOf Me.TinyTileImageBrowseMouseEnter
		AddHandler Me.TinyTileImageBrowse.MouseLeave, AddressOf Me.TinyTileImageBrowseMouseLeave
		AddHandler Me.TinyTileImageBrowse.MouseHover, AddressOf Me.TinyTileImageBrowseMouseHover
		'textBox7
		Me.textBox7.Enabled = false
		Me.textBox7.Location = New System.Drawing.Point(246, 292)
		Me.textBox7.Name = "textBox7"
		Me.textBox7.Size = New System.Drawing.Size(293, 20)
		Me.textBox7.TabIndex = 5
		AddHandler Me.textBox7.TextChanged, AddressOf Me.TextBox7TextChanged
		'label17
		Me.label17.AutoSize = true
		Me.label17.BackColor = System.Drawing.Color.Transparent
		Me.label17.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label17.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label17.Image = CType(resources.GetObject("label17.Image"),System.Drawing.Image)
		Me.label17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label17.Location = New System.Drawing.Point(243, 315)
		Me.label17.Name = "label17"
		Me.label17.Size = New System.Drawing.Size(120, 18)
		Me.label17.TabIndex = 142
		Me.label17.Text = "Tile Wide Image"
		'label18
		Me.label18.AutoSize = true
		Me.label18.BackColor = System.Drawing.Color.Transparent
		Me.label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label18.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label18.Image = CType(resources.GetObject("label18.Image"),System.Drawing.Image)
		Me.label18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label18.Location = New System.Drawing.Point(361, 319)
		Me.label18.Name = "label18"
		Me.label18.Size = New System.Drawing.Size(104, 14)
		Me.label18.TabIndex = 144
		Me.label18.Text = "(Windows 8.1 Only)"
		'WideTileImageBrowse
		Me.WideTileImageBrowse.BackColor = System.Drawing.Color.Transparent
		Me.WideTileImageBrowse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.WideTileImageBrowse.Enabled = false
		Me.WideTileImageBrowse.Location = New System.Drawing.Point(545, 333)
		Me.WideTileImageBrowse.Name = "WideTileImageBrowse"
		Me.WideTileImageBrowse.Size = New System.Drawing.Size(28, 28)
		Me.WideTileImageBrowse.TabIndex = 143
		Me.WideTileImageBrowse.TabStop = false
		AddHandler Me.WideTileImageBrowse.Click, AddressOf Me.WideTileImageBrowseClick
		AddHandler Me.WideTileImageBrowse.MouseEnter, AddressOf Me.WideTileImageBrowseMouseEnter
		AddHandler Me.WideTileImageBrowse.MouseLeave, AddressOf Me.WideTileImageBrowseMouseLeave
		AddHandler Me.WideTileImageBrowse.MouseHover, AddressOf Me.WideTileImageBrowseMouseHover
		'textBox8
		Me.textBox8.Enabled = false
		Me.textBox8.Location = New System.Drawing.Point(246, 338)
		Me.textBox8.Name = "textBox8"
		Me.textBox8.Size = New System.Drawing.Size(293, 20)
		Me.textBox8.TabIndex = 6
		AddHandler Me.textBox8.TextChanged, AddressOf Me.TextBox8TextChanged
		'label19
		Me.label19.AutoSize = true
		Me.label19.BackColor = System.Drawing.Color.Transparent
		Me.label19.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label19.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label19.Image = CType(resources.GetObject("label19.Image"),System.Drawing.Image)
		Me.label19.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label19.Location = New System.Drawing.Point(243, 361)
		Me.label19.Name = "label19"
		Me.label19.Size = New System.Drawing.Size(124, 18)
		Me.label19.TabIndex = 146
		Me.label19.Text = "Tile Large Image"
		'label20
		Me.label20.AutoSize = true
		Me.label20.BackColor = System.Drawing.Color.Transparent
		Me.label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label20.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label20.Image = CType(resources.GetObject("label20.Image"),System.Drawing.Image)
		Me.label20.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label20.Location = New System.Drawing.Point(365, 365)
		Me.label20.Name = "label20"
		Me.label20.Size = New System.Drawing.Size(104, 14)
		Me.label20.TabIndex = 148
		Me.label20.Text = "(Windows 8.1 Only)"
		'LargeTileImageBrowse
		Me.LargeTileImageBrowse.BackColor = System.Drawing.Color.Transparent
		Me.LargeTileImageBrowse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.LargeTileImageBrowse.Enabled = false
		Me.LargeTileImageBrowse.Location = New System.Drawing.Point(545, 379)
		Me.LargeTileImageBrowse.Name = "LargeTileImageBrowse"
		Me.LargeTileImageBrowse.Size = New System.Drawing.Size(28, 28)
		Me.LargeTileImageBrowse.TabIndex = 147
		Me.LargeTileImageBrowse.TabStop = false
		AddHandler Me.LargeTileImageBrowse.Click, AddressOf Me.LargeTileImageBrowseClick
		AddHandler Me.LargeTileImageBrowse.MouseEnter, AddressOf Me.LargeTileImageBrowseMouseEnter
		AddHandler Me.LargeTileImageBrowse.MouseLeave, AddressOf Me.LargeTileImageBrowseMouseLeave
		AddHandler Me.LargeTileImageBrowse.MouseHover, AddressOf Me.LargeTileImageBrowseMouseHover
		'textBox9
		Me.textBox9.Enabled = false
		Me.textBox9.Location = New System.Drawing.Point(246, 384)
		Me.textBox9.Name = "textBox9"
		Me.textBox9.Size = New System.Drawing.Size(293, 20)
		Me.textBox9.TabIndex = 7
		AddHandler Me.textBox9.TextChanged, AddressOf Me.TextBox9TextChanged
		'pictureBox4
		Me.pictureBox4.BackColor = System.Drawing.SystemColors.AppWorkspace
		Me.pictureBox4.Location = New System.Drawing.Point(184, 154)
		Me.pictureBox4.Name = "pictureBox4"
		Me.pictureBox4.Size = New System.Drawing.Size(40, 40)
		Me.pictureBox4.TabIndex = 149
		Me.pictureBox4.TabStop = false
		AddHandler Me.pictureBox4.Paint, AddressOf Me.PictureBox4Paint
		'label21
		Me.label21.AutoSize = true
		Me.label21.BackColor = System.Drawing.Color.Transparent
		Me.label21.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label21.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label21.Image = CType(resources.GetObject("label21.Image"),System.Drawing.Image)
		Me.label21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label21.Location = New System.Drawing.Point(14, 72)
		Me.label21.Name = "label21"
		Me.label21.Size = New System.Drawing.Size(96, 18)
		Me.label21.TabIndex = 150
		Me.label21.Text = "Tile Preview:"
		'label22
		Me.label22.AutoSize = true
		Me.label22.BackColor = System.Drawing.Color.Transparent
		Me.label22.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label22.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label22.Image = CType(resources.GetObject("label22.Image"),System.Drawing.Image)
		Me.label22.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label22.Location = New System.Drawing.Point(588, 52)
		Me.label22.Name = "label22"
		Me.label22.Size = New System.Drawing.Size(101, 18)
		Me.label22.TabIndex = 151
		Me.label22.Text = "Created Tiles"
		'pictureBox1
		Me.pictureBox1.BackColor = System.Drawing.SystemColors.AppWorkspace
		Me.pictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.pictureBox1.Cursor = System.Windows.Forms.Cursors.Cross
		Me.pictureBox1.Location = New System.Drawing.Point(189, 159)
		Me.pictureBox1.Name = "pictureBox1"
		Me.pictureBox1.Size = New System.Drawing.Size(30, 30)
		Me.pictureBox1.TabIndex = 152
		Me.pictureBox1.TabStop = false
		AddHandler Me.pictureBox1.MouseEnter, AddressOf Me.PictureBox1MouseEnter
		AddHandler Me.pictureBox1.MouseLeave, AddressOf Me.PictureBox1MouseLeave
		AddHandler Me.pictureBox1.MouseUp, AddressOf Me.PictureBox1MouseUp
		'LargeTileLabel
		Me.LargeTileLabel.AutoEllipsis = true
		Me.LargeTileLabel.BackColor = System.Drawing.Color.Transparent
		Me.LargeTileLabel.Font = New System.Drawing.Font("Segoe UI Semibold", 7!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.LargeTileLabel.Location = New System.Drawing.Point(17, 500)
		Me.LargeTileLabel.Margin = New System.Windows.Forms.Padding(0)
		Me.LargeTileLabel.Name = "LargeTileLabel"
		Me.LargeTileLabel.Size = New System.Drawing.Size(163, 12)
		Me.LargeTileLabel.TabIndex = 153
		Me.LargeTileLabel.Text = "LargeTileLabel"
		Me.LargeTileLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		Me.LargeTileLabel.Visible = false
		'WideTileLabel
		Me.WideTileLabel.AutoEllipsis = true
		Me.WideTileLabel.BackColor = System.Drawing.Color.Transparent
		Me.WideTileLabel.Font = New System.Drawing.Font("Segoe UI Semibold", 7!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.WideTileLabel.Location = New System.Drawing.Point(17, 287)
		Me.WideTileLabel.Margin = New System.Windows.Forms.Padding(0)
		Me.WideTileLabel.Name = "WideTileLabel"
		Me.WideTileLabel.Size = New System.Drawing.Size(163, 12)
		Me.WideTileLabel.TabIndex = 154
		Me.WideTileLabel.Text = "WideTileLabel"
		Me.WideTileLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		Me.WideTileLabel.Visible = false
		'SquareTileLabel
		Me.SquareTileLabel.AutoEllipsis = true
		Me.SquareTileLabel.BackColor = System.Drawing.Color.Transparent
		Me.SquareTileLabel.Font = New System.Drawing.Font("Segoe UI Semibold", 7!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.SquareTileLabel.Location = New System.Drawing.Point(17, 182)
		Me.SquareTileLabel.Margin = New System.Windows.Forms.Padding(0)
		Me.SquareTileLabel.Name = "SquareTileLabel"
		Me.SquareTileLabel.Size = New System.Drawing.Size(92, 12)
		Me.SquareTileLabel.TabIndex = 155
		Me.SquareTileLabel.Text = "label23"
		Me.SquareTileLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		Me.SquareTileLabel.Visible = false
		'VLabel
		Me.VLabel.AutoSize = true
		Me.VLabel.BackColor = System.Drawing.Color.Transparent
		Me.VLabel.Font = New System.Drawing.Font("Segoe UI", 9.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.VLabel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
		Me.VLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.VLabel.Location = New System.Drawing.Point(73, 51)
		Me.VLabel.Margin = New System.Windows.Forms.Padding(0)
		Me.VLabel.Name = "VLabel"
		Me.VLabel.Size = New System.Drawing.Size(41, 17)
		Me.VLabel.TabIndex = 156
		Me.VLabel.Text = "v0.9.9"
		'Search_TBox
		Me.Search_TBox.Location = New System.Drawing.Point(592, 73)
		Me.Search_TBox.Name = "Search_TBox"
		Me.Search_TBox.Size = New System.Drawing.Size(205, 20)
		Me.Search_TBox.TabIndex = 157
		Me.Search_TBox.TabStop = false
		AddHandler Me.Search_TBox.TextChanged, AddressOf Me.Search_TBoxTextChanged
		AddHandler Me.Search_TBox.KeyDown, AddressOf Me.Search_TBoxKeyDown
		'Search_Button
		Me.Search_Button.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.Search_Button.BackgroundImage = CType(resources.GetObject("Search_Button.BackgroundImage"),System.Drawing.Image)
		Me.Search_Button.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.Search_Button.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Search_Button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Search_Button.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.Search_Button.Location = New System.Drawing.Point(803, 72)
		Me.Search_Button.Name = "Search_Button"
		Me.Search_Button.Size = New System.Drawing.Size(79, 22)
		Me.Search_Button.TabIndex = 158
		Me.Search_Button.TabStop = false
		Me.Search_Button.Text = "Search"
		Me.Search_Button.UseVisualStyleBackColor = false
		AddHandler Me.Search_Button.Click, AddressOf Me.Search_ButtonClick
		'Search_Listbox
		Me.Search_Listbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Search_Listbox.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Search_Listbox.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.Search_Listbox.FormattingEnabled = true
		Me.Search_Listbox.IntegralHeight = false
		Me.Search_Listbox.Location = New System.Drawing.Point(536, 728)
		Me.Search_Listbox.Margin = New System.Windows.Forms.Padding(0)
		Me.Search_Listbox.Name = "Search_Listbox"
		Me.Search_Listbox.ScrollAlwaysVisible = true
		Me.Search_Listbox.Size = New System.Drawing.Size(247, 75)
		Me.Search_Listbox.TabIndex = 159
		Me.Search_Listbox.Visible = false
		AddHandler Me.Search_Listbox.SelectedIndexChanged, AddressOf Me.Search_ListboxSelectedIndexChanged
		'button6
		Me.button6.BackColor = System.Drawing.Color.White
		Me.button6.BackgroundImage = CType(resources.GetObject("button6.BackgroundImage"),System.Drawing.Image)
		Me.button6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me.button6.FlatAppearance.BorderColor = System.Drawing.SystemColors.MenuHighlight
		Me.button6.FlatAppearance.BorderSize = 0
		Me.button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.button6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.button6.ForeColor = System.Drawing.Color.Black
		Me.button6.Location = New System.Drawing.Point(544, 73)
		Me.button6.Name = "button6"
		Me.button6.Size = New System.Drawing.Size(26, 24)
		Me.button6.TabIndex = 160
		Me.button6.TabStop = false
		Me.button6.Text = " "
		Me.button6.UseVisualStyleBackColor = false
		AddHandler Me.button6.Click, AddressOf Me.Button6Click
		'button9
		Me.button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(45,Byte),Integer), CType(CType(138,Byte),Integer), CType(CType(239,Byte),Integer))
		Me.button9.BackgroundImage = CType(resources.GetObject("button9.BackgroundImage"),System.Drawing.Image)
		Me.button9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me.button9.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45,Byte),Integer), CType(CType(138,Byte),Integer), CType(CType(239,Byte),Integer))
		Me.button9.FlatAppearance.BorderSize = 0
		Me.button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.button9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.button9.ForeColor = System.Drawing.Color.Black
		Me.button9.Location = New System.Drawing.Point(469, 73)
		Me.button9.Name = "button9"
		Me.button9.Size = New System.Drawing.Size(26, 24)
		Me.button9.TabIndex = 161
		Me.button9.TabStop = false
		Me.button9.Text = " "
		Me.button9.UseVisualStyleBackColor = false
		AddHandler Me.button9.Click, AddressOf Me.Button9Click
		'MainForm
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"),System.Drawing.Image)
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.ClientSize = New System.Drawing.Size(900, 529)
		Me.Controls.Add(Me.button9)
		Me.Controls.Add(Me.button6)
		Me.Controls.Add(Me.Search_Listbox)
		Me.Controls.Add(Me.panel1)
		Me.Controls.Add(Me.CreateShortcutWinApp)
		Me.Controls.Add(Me.VLabel)
		Me.Controls.Add(Me.WindowsAppList)
		Me.Controls.Add(Me.SquareTileLabel)
		Me.Controls.Add(Me.WideTileLabel)
		Me.Controls.Add(Me.LargeTileLabel)
		Me.Controls.Add(Me.pictureBox1)
		Me.Controls.Add(Me.label22)
		Me.Controls.Add(Me.pictureBox4)
		Me.Controls.Add(Me.label19)
		Me.Controls.Add(Me.label20)
		Me.Controls.Add(Me.LargeTileImageBrowse)
		Me.Controls.Add(Me.textBox9)
		Me.Controls.Add(Me.label17)
		Me.Controls.Add(Me.label18)
		Me.Controls.Add(Me.WideTileImageBrowse)
		Me.Controls.Add(Me.textBox8)
		Me.Controls.Add(Me.label2)
		Me.Controls.Add(Me.label16)
		Me.Controls.Add(Me.TinyTileImageBrowse)
		Me.Controls.Add(Me.textBox7)
		Me.Controls.Add(Me.label10)
		Me.Controls.Add(Me.pictureBox21)
		Me.Controls.Add(Me.WideTile_Preview)
		Me.Controls.Add(Me.TinyTile_Preview)
		Me.Controls.Add(Me.SquareTile_Preview)
		Me.Controls.Add(Me.label8)
		Me.Controls.Add(Me.pictureBox20)
		Me.Controls.Add(Me.pictureBox19)
		Me.Controls.Add(Me.ARM_LauncherRES)
		Me.Controls.Add(Me.BottoneSettings)
		Me.Controls.Add(Me.HideProgram1)
		Me.Controls.Add(Me.checkBox5)
		Me.Controls.Add(Me.SingleInstance1)
		Me.Controls.Add(Me.RunAsAdmin1)
		Me.Controls.Add(Me.BackToStart1)
		Me.Controls.Add(Me.SingleInstance3)
		Me.Controls.Add(Me.SingleInstance2)
		Me.Controls.Add(Me.RunAsAdmin3)
		Me.Controls.Add(Me.RunAsAdmin2)
		Me.Controls.Add(Me.LauncherResources)
		Me.Controls.Add(Me.PelleraSingleInstanceResources)
		Me.Controls.Add(Me.WinAppDefault)
		Me.Controls.Add(Me.Virgoletta)
		Me.Controls.Add(Me.button5)
		Me.Controls.Add(Me.checkBox4)
		Me.Controls.Add(Me.textBox12)
		Me.Controls.Add(Me.WindowsAppListTemp)
		Me.Controls.Add(Me.BottoneWinApp)
		Me.Controls.Add(Me.DonateButton)
		Me.Controls.Add(Me.SpecialItemsListTemp)
		Me.Controls.Add(Me.SpecialItemsList)
		Me.Controls.Add(Me.BtnElimina)
		Me.Controls.Add(Me.QuickListManager)
		Me.Controls.Add(Me.PelleraMMenu)
		Me.Controls.Add(Me.BConvShort)
		Me.Controls.Add(Me.BEditTile)
		Me.Controls.Add(Me.PelleraCPVariable)
		Me.Controls.Add(Me.label14)
		Me.Controls.Add(Me.button4)
		Me.Controls.Add(Me.label15)
		Me.Controls.Add(Me.label13)
		Me.Controls.Add(Me.SmallTileImageBrowse)
		Me.Controls.Add(Me.TileImageBrowse)
		Me.Controls.Add(Me.BrowsePath)
		Me.Controls.Add(Me.HelpLabel)
		Me.Controls.Add(Me.button8)
		Me.Controls.Add(Me.button7)
		Me.Controls.Add(Me.ShortcutListTemp)
		Me.Controls.Add(Me.TileListTemp)
		Me.Controls.Add(Me.Delimitatore)
		Me.Controls.Add(Me.TileList)
		Me.Controls.Add(Me.checkBox3)
		Me.Controls.Add(Me.BottoneBackUp)
		Me.Controls.Add(Me.BottoneRefresh)
		Me.Controls.Add(Me.BottoneNuovo)
		Me.Controls.Add(Me.label11)
		Me.Controls.Add(Me.checkBox2)
		Me.Controls.Add(Me.label9)
		Me.Controls.Add(Me.button3)
		Me.Controls.Add(Me.checkBox1)
		Me.Controls.Add(Me.button2)
		Me.Controls.Add(Me.textBox1)
		Me.Controls.Add(Me.label1)
		Me.Controls.Add(Me.button1)
		Me.Controls.Add(Me.textBox6)
		Me.Controls.Add(Me.label4)
		Me.Controls.Add(Me.label7)
		Me.Controls.Add(Me.textBox5)
		Me.Controls.Add(Me.textBox4)
		Me.Controls.Add(Me.textBox3)
		Me.Controls.Add(Me.textBox2)
		Me.Controls.Add(Me.label3)
		Me.Controls.Add(Me.label5)
		Me.Controls.Add(Me.label6)
		Me.Controls.Add(Me.DeleteCheckbox)
		Me.Controls.Add(Me.CreateTaskBarApp)
		Me.Controls.Add(Me.ShortcutList)
		Me.Controls.Add(Me.label21)
		Me.Controls.Add(Me.Search_TBox)
		Me.Controls.Add(Me.Search_Button)
		Me.DoubleBuffered = true
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.KeyPreview = true
		Me.MinimumSize = New System.Drawing.Size(900, 529)
		Me.Name = "MainForm"
		Me.Opacity = 0R
		Me.ShowInTaskbar = false
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "ValleDor v0.9.9"
		AddHandler FormClosing, AddressOf Me.MainFormFormClosing
		AddHandler Load, AddressOf Me.MainFormLoad
		AddHandler Paint, AddressOf Me.MainFormPaint
		CType(Me.BottoneNuovo,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.BottoneRefresh,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.BottoneBackUp,System.ComponentModel.ISupportInitialize).EndInit
		Me.panel1.ResumeLayout(false)
		Me.panel1.PerformLayout
		CType(Me.BrowsePath,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.TileImageBrowse,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.SmallTileImageBrowse,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.BEditTile,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.BConvShort,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.QuickListManager,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.BtnElimina,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.DonateButton,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.BottoneWinApp,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.BottoneSettings,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.pictureBox19,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.pictureBox20,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.SquareTile_Preview,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.TinyTile_Preview,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.WideTile_Preview,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.pictureBox21,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.TinyTileImageBrowse,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.WideTileImageBrowse,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.LargeTileImageBrowse,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.pictureBox4,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.pictureBox1,System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)
		Me.PerformLayout
	End Sub
End Class
