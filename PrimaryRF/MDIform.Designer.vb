<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIform))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.USGToGSPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.USGAsTGForGSP730ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rfNum = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.tp5CheckBox = New System.Windows.Forms.CheckBox()
        Me.tp4CheckBox = New System.Windows.Forms.CheckBox()
        Me.tp3CheckBox = New System.Windows.Forms.CheckBox()
        Me.tp2CheckBox = New System.Windows.Forms.CheckBox()
        Me.tp1CheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GrfWaveformCB = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.afNum = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.dbmCB = New System.Windows.Forms.ComboBox()
        Me.scaleCB = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.refNum = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.spanNum = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.stopNum = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.centerNum = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.startNum = New System.Windows.Forms.NumericUpDown()
        Me.grfButton = New System.Windows.Forms.Button()
        Me.gspButton = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.GRF1300ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GSP730ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.rfNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.afNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.refNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.spanNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.stopNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.centerNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.startNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.DisconnectToolStripMenuItem, Me.HelpMenu, Me.USGToGSPToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(670, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(48, 20)
        Me.FileMenu.Text = "File(&F)"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.ExitToolStripMenuItem.Text = "Exit(&X)"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoToolStripMenuItem, Me.ManuToolStripMenuItem})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(72, 20)
        Me.EditMenu.Text = "Connect(&C)"
        '
        'AutoToolStripMenuItem
        '
        Me.AutoToolStripMenuItem.Checked = True
        Me.AutoToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoToolStripMenuItem.Name = "AutoToolStripMenuItem"
        Me.AutoToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.AutoToolStripMenuItem.Text = "Auto"
        '
        'ManuToolStripMenuItem
        '
        Me.ManuToolStripMenuItem.Name = "ManuToolStripMenuItem"
        Me.ManuToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.ManuToolStripMenuItem.Text = "Manual"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GRF1300ToolStripMenuItem, Me.GSP730ToolStripMenuItem})
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.DisconnectToolStripMenuItem.Text = "Disconnect(&D)"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(55, 20)
        Me.HelpMenu.Text = "Help(&H)"
        Me.HelpMenu.Visible = False
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(149, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem.Text = "About(&A) ..."
        '
        'USGToGSPToolStripMenuItem
        '
        Me.USGToGSPToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.USGAsTGForGSP730ToolStripMenuItem})
        Me.USGToGSPToolStripMenuItem.Name = "USGToGSPToolStripMenuItem"
        Me.USGToGSPToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.USGToGSPToolStripMenuItem.Text = "Action(&A)"
        '
        'USGAsTGForGSP730ToolStripMenuItem
        '
        Me.USGAsTGForGSP730ToolStripMenuItem.Name = "USGAsTGForGSP730ToolStripMenuItem"
        Me.USGAsTGForGSP730ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.USGAsTGForGSP730ToolStripMenuItem.Text = "USG as TG for GSP-730"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 430)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(670, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(23, 17)
        Me.ToolStripStatusLabel1.Text = "......"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(0, 47)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(312, 382)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.rfNum)
        Me.GroupBox2.Location = New System.Drawing.Point(49, 152)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(220, 83)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "RF Synthesizer/FM"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(168, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "MHz"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 12)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Frequency :"
        '
        'rfNum
        '
        Me.rfNum.DecimalPlaces = 1
        Me.rfNum.Location = New System.Drawing.Point(85, 37)
        Me.rfNum.Maximum = New Decimal(New Integer() {920, 0, 0, 0})
        Me.rfNum.Minimum = New Decimal(New Integer() {870, 0, 0, 0})
        Me.rfNum.Name = "rfNum"
        Me.rfNum.Size = New System.Drawing.Size(80, 22)
        Me.rfNum.TabIndex = 5
        Me.rfNum.Value = New Decimal(New Integer() {870, 0, 0, 0})
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.tp5CheckBox)
        Me.GroupBox5.Controls.Add(Me.tp4CheckBox)
        Me.GroupBox5.Controls.Add(Me.tp3CheckBox)
        Me.GroupBox5.Controls.Add(Me.tp2CheckBox)
        Me.GroupBox5.Controls.Add(Me.tp1CheckBox)
        Me.GroupBox5.Location = New System.Drawing.Point(49, 254)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(220, 92)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Test Point"
        '
        'tp5CheckBox
        '
        Me.tp5CheckBox.AutoSize = True
        Me.tp5CheckBox.Location = New System.Drawing.Point(79, 61)
        Me.tp5CheckBox.Name = "tp5CheckBox"
        Me.tp5CheckBox.Size = New System.Drawing.Size(43, 16)
        Me.tp5CheckBox.TabIndex = 4
        Me.tp5CheckBox.Text = "TP5"
        Me.tp5CheckBox.UseVisualStyleBackColor = True
        '
        'tp4CheckBox
        '
        Me.tp4CheckBox.AutoSize = True
        Me.tp4CheckBox.Location = New System.Drawing.Point(13, 61)
        Me.tp4CheckBox.Name = "tp4CheckBox"
        Me.tp4CheckBox.Size = New System.Drawing.Size(43, 16)
        Me.tp4CheckBox.TabIndex = 3
        Me.tp4CheckBox.Text = "TP4"
        Me.tp4CheckBox.UseVisualStyleBackColor = True
        '
        'tp3CheckBox
        '
        Me.tp3CheckBox.AutoSize = True
        Me.tp3CheckBox.Location = New System.Drawing.Point(145, 31)
        Me.tp3CheckBox.Name = "tp3CheckBox"
        Me.tp3CheckBox.Size = New System.Drawing.Size(43, 16)
        Me.tp3CheckBox.TabIndex = 2
        Me.tp3CheckBox.Text = "TP3"
        Me.tp3CheckBox.UseVisualStyleBackColor = True
        '
        'tp2CheckBox
        '
        Me.tp2CheckBox.AutoSize = True
        Me.tp2CheckBox.Location = New System.Drawing.Point(79, 31)
        Me.tp2CheckBox.Name = "tp2CheckBox"
        Me.tp2CheckBox.Size = New System.Drawing.Size(43, 16)
        Me.tp2CheckBox.TabIndex = 1
        Me.tp2CheckBox.Text = "TP2"
        Me.tp2CheckBox.UseVisualStyleBackColor = True
        '
        'tp1CheckBox
        '
        Me.tp1CheckBox.AutoSize = True
        Me.tp1CheckBox.Location = New System.Drawing.Point(13, 31)
        Me.tp1CheckBox.Name = "tp1CheckBox"
        Me.tp1CheckBox.Size = New System.Drawing.Size(43, 16)
        Me.tp1CheckBox.TabIndex = 0
        Me.tp1CheckBox.Text = "TP1"
        Me.tp1CheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.GrfWaveformCB)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.afNum)
        Me.GroupBox1.Location = New System.Drawing.Point(49, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(220, 92)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "BaseBand"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(168, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "MHz"
        '
        'GrfWaveformCB
        '
        Me.GrfWaveformCB.FormattingEnabled = True
        Me.GrfWaveformCB.Items.AddRange(New Object() {"Sine", "Triangle", "Square"})
        Me.GrfWaveformCB.Location = New System.Drawing.Point(85, 61)
        Me.GrfWaveformCB.Name = "GrfWaveformCB"
        Me.GrfWaveformCB.Size = New System.Drawing.Size(80, 20)
        Me.GrfWaveformCB.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Waveform :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Frequency :"
        '
        'afNum
        '
        Me.afNum.DecimalPlaces = 2
        Me.afNum.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.afNum.Location = New System.Drawing.Point(85, 28)
        Me.afNum.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.afNum.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.afNum.Name = "afNum"
        Me.afNum.Size = New System.Drawing.Size(80, 22)
        Me.afNum.TabIndex = 0
        Me.afNum.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox9)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.GroupBox8)
        Me.GroupBox4.Controls.Add(Me.GroupBox7)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Location = New System.Drawing.Point(308, 47)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(362, 382)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.ComboBox1)
        Me.GroupBox9.Controls.Add(Me.ComboBox2)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.Label17)
        Me.GroupBox9.Location = New System.Drawing.Point(10, 285)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(340, 61)
        Me.GroupBox9.TabIndex = 10
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "BW"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"100 kHz", "300 kHz", "1 MHz"})
        Me.ComboBox1.Location = New System.Drawing.Point(217, 28)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(80, 20)
        Me.ComboBox1.TabIndex = 4
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Auto", "Manual"})
        Me.ComboBox2.Location = New System.Drawing.Point(54, 28)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(80, 20)
        Me.ComboBox2.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(163, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 12)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Manual :"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(9, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(38, 12)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "RBW :"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(261, 352)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 21)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Capture"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.dbmCB)
        Me.GroupBox8.Controls.Add(Me.scaleCB)
        Me.GroupBox8.Controls.Add(Me.Label15)
        Me.GroupBox8.Controls.Add(Me.Label16)
        Me.GroupBox8.Controls.Add(Me.refNum)
        Me.GroupBox8.Location = New System.Drawing.Point(10, 209)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(340, 68)
        Me.GroupBox8.TabIndex = 5
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Amplitude"
        '
        'dbmCB
        '
        Me.dbmCB.BackColor = System.Drawing.SystemColors.Window
        Me.dbmCB.FormattingEnabled = True
        Me.dbmCB.Items.AddRange(New Object() {"dBm", "dBmV", "dBuV"})
        Me.dbmCB.Location = New System.Drawing.Point(167, 27)
        Me.dbmCB.Name = "dbmCB"
        Me.dbmCB.Size = New System.Drawing.Size(55, 20)
        Me.dbmCB.TabIndex = 4
        Me.dbmCB.Text = "dBm"
        '
        'scaleCB
        '
        Me.scaleCB.FormattingEnabled = True
        Me.scaleCB.Items.AddRange(New Object() {"10", "5", "2", "1"})
        Me.scaleCB.Location = New System.Drawing.Point(280, 27)
        Me.scaleCB.Name = "scaleCB"
        Me.scaleCB.Size = New System.Drawing.Size(54, 20)
        Me.scaleCB.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(234, 30)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 12)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Scale :"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 30)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 12)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Ref.Level :"
        '
        'refNum
        '
        Me.refNum.DecimalPlaces = 1
        Me.refNum.Location = New System.Drawing.Point(85, 28)
        Me.refNum.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.refNum.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.refNum.Name = "refNum"
        Me.refNum.Size = New System.Drawing.Size(100, 22)
        Me.refNum.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label12)
        Me.GroupBox7.Controls.Add(Me.Label13)
        Me.GroupBox7.Controls.Add(Me.spanNum)
        Me.GroupBox7.Location = New System.Drawing.Point(10, 140)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(340, 63)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Span"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(140, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(28, 12)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "MHz"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 12)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Span :"
        '
        'spanNum
        '
        Me.spanNum.DecimalPlaces = 3
        Me.spanNum.Location = New System.Drawing.Point(54, 30)
        Me.spanNum.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.spanNum.Name = "spanNum"
        Me.spanNum.Size = New System.Drawing.Size(100, 22)
        Me.spanNum.TabIndex = 5
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.stopNum)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.centerNum)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.startNum)
        Me.GroupBox6.Location = New System.Drawing.Point(10, 42)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(340, 92)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Frequency"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(299, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 12)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "MHz"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(175, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 12)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Stop :"
        '
        'stopNum
        '
        Me.stopNum.DecimalPlaces = 3
        Me.stopNum.Location = New System.Drawing.Point(216, 24)
        Me.stopNum.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.stopNum.Name = "stopNum"
        Me.stopNum.Size = New System.Drawing.Size(100, 22)
        Me.stopNum.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(144, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 12)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "MHz"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 12)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Center :"
        '
        'centerNum
        '
        Me.centerNum.DecimalPlaces = 3
        Me.centerNum.Location = New System.Drawing.Point(61, 48)
        Me.centerNum.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.centerNum.Name = "centerNum"
        Me.centerNum.Size = New System.Drawing.Size(100, 22)
        Me.centerNum.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(144, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 12)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "MHz"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 12)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Start :"
        '
        'startNum
        '
        Me.startNum.DecimalPlaces = 3
        Me.startNum.Location = New System.Drawing.Point(61, 24)
        Me.startNum.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.startNum.Name = "startNum"
        Me.startNum.Size = New System.Drawing.Size(100, 22)
        Me.startNum.TabIndex = 5
        '
        'grfButton
        '
        Me.grfButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.grfButton.Location = New System.Drawing.Point(0, 22)
        Me.grfButton.Name = "grfButton"
        Me.grfButton.Size = New System.Drawing.Size(312, 41)
        Me.grfButton.TabIndex = 11
        Me.grfButton.Text = "GRF-1300"
        Me.grfButton.UseVisualStyleBackColor = True
        '
        'gspButton
        '
        Me.gspButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.gspButton.Location = New System.Drawing.Point(308, 22)
        Me.gspButton.Name = "gspButton"
        Me.gspButton.Size = New System.Drawing.Size(362, 41)
        Me.gspButton.TabIndex = 12
        Me.gspButton.Text = "GSP-730"
        Me.gspButton.UseVisualStyleBackColor = True
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        '
        'GRF1300ToolStripMenuItem
        '
        Me.GRF1300ToolStripMenuItem.Enabled = False
        Me.GRF1300ToolStripMenuItem.Name = "GRF1300ToolStripMenuItem"
        Me.GRF1300ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.GRF1300ToolStripMenuItem.Text = "GRF-1300"
        '
        'GSP730ToolStripMenuItem
        '
        Me.GSP730ToolStripMenuItem.Enabled = False
        Me.GSP730ToolStripMenuItem.Name = "GSP730ToolStripMenuItem"
        Me.GSP730ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.GSP730ToolStripMenuItem.Text = "GSP-730"
        '
        'MDIform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(670, 452)
        Me.Controls.Add(Me.gspButton)
        Me.Controls.Add(Me.grfButton)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.Name = "MDIform"
        Me.Text = "Primary RF"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.rfNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.afNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.refNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.spanNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.stopNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.centerNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.startNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents grfButton As System.Windows.Forms.Button
    Friend WithEvents gspButton As System.Windows.Forms.Button
    Friend WithEvents AutoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents afNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rfNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents tp5CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents tp4CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents tp3CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents tp2CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents tp1CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GrfWaveformCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents stopNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents centerNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents startNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents spanNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents scaleCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents refNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents dbmCB As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents USGToGSPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents USGAsTGForGSP730ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents GRF1300ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSP730ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
