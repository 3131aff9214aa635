Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdatesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProtectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableGameModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.FormMenu = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.hometab = New System.Windows.Forms.Panel()
        Me.shieldstab = New System.Windows.Forms.Panel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.scannertab = New System.Windows.Forms.Panel()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.timesec = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.files = New System.Windows.Forms.Label()
        Me.threats = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.threatstab = New System.Windows.Forms.Panel()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToWhitelistToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToWhitelistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyClipToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolboxtab = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.PictureBox17 = New System.Windows.Forms.PictureBox()
        Me.settingstab = New System.Windows.Forms.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.gensettab = New System.Windows.Forms.Panel()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.scansettab = New System.Windows.Forms.Panel()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox26 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.procsettab = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.fguardset = New System.Windows.Forms.Panel()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.usbguardset = New System.Windows.Forms.Panel()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.bguardtab = New System.Windows.Forms.Panel()
        Me.CheckBox27 = New System.Windows.Forms.CheckBox()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel22.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormMenu.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hometab.SuspendLayout()
        Me.shieldstab.SuspendLayout()
        Me.scannertab.SuspendLayout()
        Me.threatstab.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.toolboxtab.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel23.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel24.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel25.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel26.SuspendLayout()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel27.SuspendLayout()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel28.SuspendLayout()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel29.SuspendLayout()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel30.SuspendLayout()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.settingstab.SuspendLayout()
        Me.gensettab.SuspendLayout()
        Me.scansettab.SuspendLayout()
        Me.procsettab.SuspendLayout()
        Me.fguardset.SuspendLayout()
        Me.usbguardset.SuspendLayout()
        Me.bguardtab.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Label42.ForeColor = System.Drawing.SystemColors.Control
        Me.Label42.Location = New System.Drawing.Point(73, 96)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(198, 19)
        Me.Label42.TabIndex = 69
        Me.Label42.Text = "There are no updates available."
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label34.ForeColor = System.Drawing.Color.White
        Me.Label34.Location = New System.Drawing.Point(0, 26)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(590, 21)
        Me.Label34.TabIndex = 65
        Me.Label34.Text = "HOME"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.Button6.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button6.Location = New System.Drawing.Point(53, 150)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(103, 93)
        Me.Button6.TabIndex = 62
        Me.Button6.Text = "RUN A SCAN"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Timer3
        '
        Me.Timer3.Interval = 2000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Telvevik Personal Guard"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.CheckForUpdatesToolStripMenuItem1, Me.ProtectionToolStripMenuItem, Me.EnableGameModeToolStripMenuItem, Me.CloseToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(171, 114)
        Me.ContextMenuStrip1.Text = "menu"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.ToolStripMenuItem1.Text = "Open"
        '
        'CheckForUpdatesToolStripMenuItem1
        '
        Me.CheckForUpdatesToolStripMenuItem1.Image = CType(resources.GetObject("CheckForUpdatesToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.CheckForUpdatesToolStripMenuItem1.Name = "CheckForUpdatesToolStripMenuItem1"
        Me.CheckForUpdatesToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.CheckForUpdatesToolStripMenuItem1.Text = "Check for updates"
        '
        'ProtectionToolStripMenuItem
        '
        Me.ProtectionToolStripMenuItem.Image = CType(resources.GetObject("ProtectionToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ProtectionToolStripMenuItem.Name = "ProtectionToolStripMenuItem"
        Me.ProtectionToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ProtectionToolStripMenuItem.Text = "Protection"
        '
        'EnableGameModeToolStripMenuItem
        '
        Me.EnableGameModeToolStripMenuItem.Image = CType(resources.GetObject("EnableGameModeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EnableGameModeToolStripMenuItem.Name = "EnableGameModeToolStripMenuItem"
        Me.EnableGameModeToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.EnableGameModeToolStripMenuItem.Text = "Settings"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.CloseToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseToolStripMenuItem.Image = CType(resources.GetObject("CloseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.ShowShortcutKeys = False
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Select directory to scan"
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.Panel22.Controls.Add(Me.Label11)
        Me.Panel22.Controls.Add(Me.Label14)
        Me.Panel22.Controls.Add(Me.Label13)
        Me.Panel22.Controls.Add(Me.Label10)
        Me.Panel22.Controls.Add(Me.Label66)
        Me.Panel22.Controls.Add(Me.Label65)
        Me.Panel22.Controls.Add(Me.Label64)
        Me.Panel22.Controls.Add(Me.Label63)
        Me.Panel22.Controls.Add(Me.Label62)
        Me.Panel22.Controls.Add(Me.PictureBox9)
        Me.Panel22.Location = New System.Drawing.Point(0, 51)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(590, 59)
        Me.Panel22.TabIndex = 89
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Location = New System.Drawing.Point(483, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(101, 21)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "About"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label14.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label14.Location = New System.Drawing.Point(477, 31)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(109, 21)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "History"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Label13.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label13.Location = New System.Drawing.Point(78, 34)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(217, 19)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Protection is correctly functioning."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(77, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(140, 25)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "You are secure!"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(78, 5)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(382, 52)
        Me.Label66.TabIndex = 17
        Me.Label66.Text = resources.GetString("Label66.Text")
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(208, 2)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(382, 52)
        Me.Label65.TabIndex = 16
        Me.Label65.Text = resources.GetString("Label65.Text")
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(204, 3)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(382, 52)
        Me.Label64.TabIndex = 15
        Me.Label64.Text = resources.GetString("Label64.Text")
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(95, 42)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(1021, 13)
        Me.Label63.TabIndex = 14
        Me.Label63.Text = resources.GetString("Label63.Text")
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label62.Location = New System.Drawing.Point(278, -9)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(423, 37)
        Me.Label62.TabIndex = 13
        Me.Label62.Text = "                                                          "
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(0, -2)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(75, 61)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox9.TabIndex = 6
        Me.PictureBox9.TabStop = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 50)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(589, 2)
        Me.Panel5.TabIndex = 88
        '
        'FormMenu
        '
        Me.FormMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.FormMenu.Controls.Add(Me.PictureBox1)
        Me.FormMenu.Controls.Add(Me.Button2)
        Me.FormMenu.Controls.Add(Me.Button1)
        Me.FormMenu.Controls.Add(Me.Label1)
        Me.FormMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.FormMenu.Location = New System.Drawing.Point(0, 0)
        Me.FormMenu.Name = "FormMenu"
        Me.FormMenu.Size = New System.Drawing.Size(589, 50)
        Me.FormMenu.TabIndex = 86
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(14, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 35)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(28, Byte), Integer))
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(41, Byte), Integer), CType(CType(41, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Webdings", 11.0!)
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(490, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(44, 35)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "0"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(28, Byte), Integer))
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(41, Byte), Integer), CType(CType(41, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Webdings", 11.0!)
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(540, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(44, 35)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "r"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(49, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 25)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Telvevik Personal Guard"
        '
        'hometab
        '
        Me.hometab.Controls.Add(Me.Button6)
        Me.hometab.Controls.Add(Me.shieldstab)
        Me.hometab.Controls.Add(Me.Button11)
        Me.hometab.Controls.Add(Me.Button9)
        Me.hometab.Controls.Add(Me.Button8)
        Me.hometab.Controls.Add(Me.Button4)
        Me.hometab.Controls.Add(Me.Label5)
        Me.hometab.Controls.Add(Me.Label3)
        Me.hometab.Controls.Add(Me.Button7)
        Me.hometab.Controls.Add(Me.Button5)
        Me.hometab.Controls.Add(Me.Label42)
        Me.hometab.Controls.Add(Me.Label31)
        Me.hometab.Controls.Add(Me.Label34)
        Me.hometab.Controls.Add(Me.Button23)
        Me.hometab.Controls.Add(Me.Button3)
        Me.hometab.Location = New System.Drawing.Point(0, 112)
        Me.hometab.Name = "hometab"
        Me.hometab.Size = New System.Drawing.Size(590, 284)
        Me.hometab.TabIndex = 91
        '
        'shieldstab
        '
        Me.shieldstab.Controls.Add(Me.Button12)
        Me.shieldstab.Controls.Add(Me.Button18)
        Me.shieldstab.Controls.Add(Me.Button19)
        Me.shieldstab.Controls.Add(Me.Panel34)
        Me.shieldstab.Controls.Add(Me.Panel35)
        Me.shieldstab.Controls.Add(Me.Panel36)
        Me.shieldstab.Controls.Add(Me.Label38)
        Me.shieldstab.Controls.Add(Me.Label39)
        Me.shieldstab.Controls.Add(Me.Label40)
        Me.shieldstab.Location = New System.Drawing.Point(334, 91)
        Me.shieldstab.Name = "shieldstab"
        Me.shieldstab.Size = New System.Drawing.Size(250, 100)
        Me.shieldstab.TabIndex = 94
        Me.shieldstab.Visible = False
        '
        'Button12
        '
        Me.Button12.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button12.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button12.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button12.Location = New System.Drawing.Point(163, 67)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(74, 23)
        Me.Button12.TabIndex = 85
        Me.Button12.Text = "Enabled"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button18.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button18.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button18.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button18.Location = New System.Drawing.Point(163, 40)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(74, 23)
        Me.Button18.TabIndex = 84
        Me.Button18.Text = "Enabled"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button19.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button19.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button19.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button19.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button19.Location = New System.Drawing.Point(163, 12)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(74, 23)
        Me.Button19.TabIndex = 83
        Me.Button19.Text = "Enabled"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel34.Location = New System.Drawing.Point(13, 13)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(12, 19)
        Me.Panel34.TabIndex = 82
        '
        'Panel35
        '
        Me.Panel35.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel35.Location = New System.Drawing.Point(13, 40)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(12, 19)
        Me.Panel35.TabIndex = 82
        '
        'Panel36
        '
        Me.Panel36.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel36.Location = New System.Drawing.Point(13, 68)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(12, 19)
        Me.Panel36.TabIndex = 81
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.Control
        Me.Label38.Location = New System.Drawing.Point(25, 66)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(86, 21)
        Me.Label38.TabIndex = 80
        Me.Label38.Text = "USB Guard"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.Control
        Me.Label39.Location = New System.Drawing.Point(25, 39)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(118, 21)
        Me.Label39.TabIndex = 79
        Me.Label39.Text = "Behavior Guard"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.Control
        Me.Label40.Location = New System.Drawing.Point(25, 11)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(81, 21)
        Me.Label40.TabIndex = 78
        Me.Label40.Text = "File Guard"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.Button11.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button11.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button11.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button11.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button11.Location = New System.Drawing.Point(183, 219)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(103, 24)
        Me.Button11.TabIndex = 87
        Me.Button11.Text = "Cancel"
        Me.Button11.UseVisualStyleBackColor = False
        Me.Button11.Visible = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.Button9.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.Button9.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ForeColor = System.Drawing.Color.White
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button9.Location = New System.Drawing.Point(313, 150)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(103, 93)
        Me.Button9.TabIndex = 86
        Me.Button9.Text = "TOOLBOX"
        Me.Button9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button8.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button8.Location = New System.Drawing.Point(53, 219)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(103, 24)
        Me.Button8.TabIndex = 85
        Me.Button8.Text = "Cancel"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'Button4
        '
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button4.Location = New System.Drawing.Point(53, 196)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(103, 24)
        Me.Button4.TabIndex = 84
        Me.Button4.Text = "Custom scan"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label5.ForeColor = System.Drawing.Color.DarkGray
        Me.Label5.Location = New System.Drawing.Point(334, 98)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(171, 15)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Last update check: 1 hour ago"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label3.ForeColor = System.Drawing.Color.DarkGray
        Me.Label3.Location = New System.Drawing.Point(335, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 15)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "Manage shields"
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.Button7.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.Button7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.White
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button7.Location = New System.Drawing.Point(444, 150)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(103, 93)
        Me.Button7.TabIndex = 73
        Me.Button7.Text = "SETTINGS"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.Button5.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.Location = New System.Drawing.Point(183, 150)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(103, 93)
        Me.Button5.TabIndex = 72
        Me.Button5.Text = "UPDATE"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Label31.ForeColor = System.Drawing.SystemColors.Control
        Me.Label31.Location = New System.Drawing.Point(73, 69)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(214, 19)
        Me.Label31.TabIndex = 68
        Me.Label31.Text = "All protection shields are enabled."
        '
        'Button23
        '
        Me.Button23.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button23.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button23.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button23.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button23.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button23.Location = New System.Drawing.Point(53, 150)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(103, 24)
        Me.Button23.TabIndex = 82
        Me.Button23.Text = "Quick scan"
        Me.Button23.UseVisualStyleBackColor = True
        Me.Button23.Visible = False
        '
        'Button3
        '
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button3.Location = New System.Drawing.Point(53, 173)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(103, 24)
        Me.Button3.TabIndex = 83
        Me.Button3.Text = "Full scan"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'scannertab
        '
        Me.scannertab.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.scannertab.Controls.Add(Me.ProgressBar2)
        Me.scannertab.Controls.Add(Me.Label7)
        Me.scannertab.Controls.Add(Me.Label6)
        Me.scannertab.Controls.Add(Me.timesec)
        Me.scannertab.Controls.Add(Me.Label52)
        Me.scannertab.Controls.Add(Me.Label55)
        Me.scannertab.Controls.Add(Me.Label49)
        Me.scannertab.Controls.Add(Me.files)
        Me.scannertab.Controls.Add(Me.threats)
        Me.scannertab.Controls.Add(Me.Button10)
        Me.scannertab.Controls.Add(Me.Button14)
        Me.scannertab.Controls.Add(Me.Button15)
        Me.scannertab.Controls.Add(Me.TextBox1)
        Me.scannertab.Location = New System.Drawing.Point(0, 112)
        Me.scannertab.Name = "scannertab"
        Me.scannertab.Size = New System.Drawing.Size(590, 284)
        Me.scannertab.TabIndex = 86
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(7, 50)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(571, 23)
        Me.ProgressBar2.TabIndex = 83
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(10, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 21)
        Me.Label7.TabIndex = 82
        Me.Label7.Text = "<Back"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(252, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 21)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "SCANNER"
        '
        'timesec
        '
        Me.timesec.AutoSize = True
        Me.timesec.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.timesec.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.timesec.Location = New System.Drawing.Point(445, 177)
        Me.timesec.Name = "timesec"
        Me.timesec.Size = New System.Drawing.Size(89, 30)
        Me.timesec.TabIndex = 69
        Me.timesec.Text = "00:00:00"
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label52.Location = New System.Drawing.Point(174, 147)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(264, 30)
        Me.Label52.TabIndex = 68
        Me.Label52.Text = "Threats found:"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label55
        '
        Me.Label55.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label55.Location = New System.Drawing.Point(439, 147)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(147, 30)
        Me.Label55.TabIndex = 67
        Me.Label55.Text = "Duration: "
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label49.Location = New System.Drawing.Point(0, 147)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(176, 30)
        Me.Label49.TabIndex = 65
        Me.Label49.Text = "Scanned Files:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'files
        '
        Me.files.AutoSize = True
        Me.files.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.files.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.files.Location = New System.Drawing.Point(90, 178)
        Me.files.Name = "files"
        Me.files.Size = New System.Drawing.Size(24, 30)
        Me.files.TabIndex = 64
        Me.files.Text = "0"
        Me.files.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'threats
        '
        Me.threats.AutoSize = True
        Me.threats.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.threats.ForeColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.threats.Location = New System.Drawing.Point(290, 178)
        Me.threats.Name = "threats"
        Me.threats.Size = New System.Drawing.Size(24, 30)
        Me.threats.TabIndex = 63
        Me.threats.Text = "0"
        Me.threats.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Transparent
        Me.Button10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button10.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.Button10.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.Button10.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button10.Location = New System.Drawing.Point(372, 239)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(139, 37)
        Me.Button10.TabIndex = 62
        Me.Button10.Text = "Cancel Scan"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Transparent
        Me.Button14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button14.Enabled = False
        Me.Button14.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.Button14.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.Button14.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button14.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button14.Location = New System.Drawing.Point(227, 239)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(139, 37)
        Me.Button14.TabIndex = 61
        Me.Button14.Text = "Pause Scan"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.Transparent
        Me.Button15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button15.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.Button15.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.Button15.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.Button15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button15.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button15.Location = New System.Drawing.Point(82, 239)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(139, 37)
        Me.Button15.TabIndex = 60
        Me.Button15.Text = "Show Threats"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox1.Location = New System.Drawing.Point(7, 79)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(571, 51)
        Me.TextBox1.TabIndex = 70
        '
        'threatstab
        '
        Me.threatstab.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.threatstab.Controls.Add(Me.Button24)
        Me.threatstab.Controls.Add(Me.Button13)
        Me.threatstab.Controls.Add(Me.Button16)
        Me.threatstab.Controls.Add(Me.Button17)
        Me.threatstab.Controls.Add(Me.Label9)
        Me.threatstab.Controls.Add(Me.Label8)
        Me.threatstab.Controls.Add(Me.ListView1)
        Me.threatstab.Location = New System.Drawing.Point(0, 112)
        Me.threatstab.Name = "threatstab"
        Me.threatstab.Size = New System.Drawing.Size(590, 284)
        Me.threatstab.TabIndex = 92
        '
        'Button24
        '
        Me.Button24.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button24.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button24.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button24.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button24.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button24.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button24.Location = New System.Drawing.Point(313, 254)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(145, 23)
        Me.Button24.TabIndex = 86
        Me.Button24.Text = "Whitelist Selected"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button13.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button13.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button13.Location = New System.Drawing.Point(8, 254)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(148, 23)
        Me.Button13.TabIndex = 85
        Me.Button13.Text = "Quarantine Selected"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button16.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button16.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button16.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button16.Location = New System.Drawing.Point(162, 254)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(145, 23)
        Me.Button16.TabIndex = 84
        Me.Button16.Text = "Remove Selected"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button17.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button17.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button17.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button17.Location = New System.Drawing.Point(464, 254)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(119, 23)
        Me.Button17.TabIndex = 83
        Me.Button17.Text = "Allow All"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(10, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 21)
        Me.Label9.TabIndex = 82
        Me.Label9.Text = "<Back"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(225, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(135, 21)
        Me.Label8.TabIndex = 77
        Me.Label8.Text = "THREATS FOUND"
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.Color.White
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.ListView1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.Location = New System.Drawing.Point(1, 50)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(586, 198)
        Me.ListView1.TabIndex = 4
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Path"
        Me.ColumnHeader1.Width = 440
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Threat Name"
        Me.ColumnHeader2.Width = 144
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.AddToWhitelistToolStripMenuItem1, Me.AddToWhitelistToolStripMenuItem, Me.ToolStripMenuItem4, Me.CopyClipToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(183, 136)
        Me.ContextMenuStrip2.Text = "menu"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(182, 22)
        Me.ToolStripMenuItem2.Text = "Quarantine"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(182, 22)
        Me.ToolStripMenuItem3.Text = "Remove"
        '
        'AddToWhitelistToolStripMenuItem1
        '
        Me.AddToWhitelistToolStripMenuItem1.Name = "AddToWhitelistToolStripMenuItem1"
        Me.AddToWhitelistToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.AddToWhitelistToolStripMenuItem1.Text = "Add to Whitelist"
        '
        'AddToWhitelistToolStripMenuItem
        '
        Me.AddToWhitelistToolStripMenuItem.Name = "AddToWhitelistToolStripMenuItem"
        Me.AddToWhitelistToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.AddToWhitelistToolStripMenuItem.Text = "Report False Positive"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(182, 22)
        Me.ToolStripMenuItem4.Text = "Open File Path"
        '
        'CopyClipToolStripMenuItem
        '
        Me.CopyClipToolStripMenuItem.Name = "CopyClipToolStripMenuItem"
        Me.CopyClipToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.CopyClipToolStripMenuItem.Text = "Copy to Clipboard"
        '
        'toolboxtab
        '
        Me.toolboxtab.Controls.Add(Me.Label4)
        Me.toolboxtab.Controls.Add(Me.Label2)
        Me.toolboxtab.Controls.Add(Me.Panel3)
        Me.toolboxtab.Controls.Add(Me.Panel23)
        Me.toolboxtab.Controls.Add(Me.Panel24)
        Me.toolboxtab.Controls.Add(Me.Panel25)
        Me.toolboxtab.Controls.Add(Me.Panel26)
        Me.toolboxtab.Controls.Add(Me.Panel27)
        Me.toolboxtab.Controls.Add(Me.Panel28)
        Me.toolboxtab.Controls.Add(Me.Panel29)
        Me.toolboxtab.Controls.Add(Me.Panel30)
        Me.toolboxtab.Location = New System.Drawing.Point(0, 112)
        Me.toolboxtab.Name = "toolboxtab"
        Me.toolboxtab.Size = New System.Drawing.Size(590, 284)
        Me.toolboxtab.TabIndex = 88
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(10, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 21)
        Me.Label4.TabIndex = 83
        Me.Label4.Text = "<Back"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(587, 21)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "TOOLBOX"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.PictureBox8)
        Me.Panel3.Location = New System.Drawing.Point(396, 134)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(187, 65)
        Me.Panel3.TabIndex = 49
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(63, 3)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(123, 59)
        Me.Label22.TabIndex = 44
        Me.Label22.Text = "Restore Point Manager"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox8.TabIndex = 12
        Me.PictureBox8.TabStop = False
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.Label23)
        Me.Panel23.Controls.Add(Me.PictureBox10)
        Me.Panel23.Location = New System.Drawing.Point(396, 52)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(187, 65)
        Me.Panel23.TabIndex = 49
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(63, 1)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 61)
        Me.Label23.TabIndex = 44
        Me.Label23.Text = "Web Filter"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox10
        '
        Me.PictureBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox10.TabIndex = 12
        Me.PictureBox10.TabStop = False
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.Label24)
        Me.Panel24.Controls.Add(Me.PictureBox11)
        Me.Panel24.Location = New System.Drawing.Point(5, 52)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(187, 65)
        Me.Panel24.TabIndex = 48
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(63, 3)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(122, 60)
        Me.Label24.TabIndex = 44
        Me.Label24.Text = "Windows" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Firewall"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox11
        '
        Me.PictureBox11.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox11.TabIndex = 12
        Me.PictureBox11.TabStop = False
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.Label25)
        Me.Panel25.Controls.Add(Me.PictureBox12)
        Me.Panel25.Location = New System.Drawing.Point(396, 214)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(187, 65)
        Me.Panel25.TabIndex = 46
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(64, 1)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(122, 63)
        Me.Label25.TabIndex = 44
        Me.Label25.Text = "Logs"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox12
        '
        Me.PictureBox12.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox12.TabIndex = 12
        Me.PictureBox12.TabStop = False
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.Label26)
        Me.Panel26.Controls.Add(Me.PictureBox13)
        Me.Panel26.Location = New System.Drawing.Point(203, 52)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(187, 65)
        Me.Panel26.TabIndex = 47
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(64, 1)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 62)
        Me.Label26.TabIndex = 44
        Me.Label26.Text = "Task Manager"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox13
        '
        Me.PictureBox13.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox13.Image = CType(resources.GetObject("PictureBox13.Image"), System.Drawing.Image)
        Me.PictureBox13.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox13.TabIndex = 12
        Me.PictureBox13.TabStop = False
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.Label27)
        Me.Panel27.Controls.Add(Me.PictureBox14)
        Me.Panel27.Location = New System.Drawing.Point(5, 134)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(187, 65)
        Me.Panel27.TabIndex = 48
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(63, 3)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(123, 59)
        Me.Label27.TabIndex = 44
        Me.Label27.Text = "The Padlock"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox14
        '
        Me.PictureBox14.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox14.Image = CType(resources.GetObject("PictureBox14.Image"), System.Drawing.Image)
        Me.PictureBox14.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox14.TabIndex = 12
        Me.PictureBox14.TabStop = False
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.Label28)
        Me.Panel28.Controls.Add(Me.PictureBox15)
        Me.Panel28.Location = New System.Drawing.Point(5, 215)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(187, 65)
        Me.Panel28.TabIndex = 46
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(64, 1)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(121, 59)
        Me.Label28.TabIndex = 44
        Me.Label28.Text = "Quarantine"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox15
        '
        Me.PictureBox15.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox15.Image = CType(resources.GetObject("PictureBox15.Image"), System.Drawing.Image)
        Me.PictureBox15.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox15.TabIndex = 12
        Me.PictureBox15.TabStop = False
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.Label29)
        Me.Panel29.Controls.Add(Me.PictureBox16)
        Me.Panel29.Location = New System.Drawing.Point(203, 134)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(187, 65)
        Me.Panel29.TabIndex = 47
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(63, 2)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(124, 59)
        Me.Label29.TabIndex = 44
        Me.Label29.Text = "The Passguard"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox16
        '
        Me.PictureBox16.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox16.Image = CType(resources.GetObject("PictureBox16.Image"), System.Drawing.Image)
        Me.PictureBox16.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox16.TabIndex = 12
        Me.PictureBox16.TabStop = False
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.Label30)
        Me.Panel30.Controls.Add(Me.PictureBox17)
        Me.Panel30.Location = New System.Drawing.Point(203, 215)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(187, 65)
        Me.Panel30.TabIndex = 45
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(63, 1)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(123, 60)
        Me.Label30.TabIndex = 44
        Me.Label30.Text = "Whitelist"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox17
        '
        Me.PictureBox17.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox17.Image = CType(resources.GetObject("PictureBox17.Image"), System.Drawing.Image)
        Me.PictureBox17.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox17.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox17.TabIndex = 12
        Me.PictureBox17.TabStop = False
        '
        'settingstab
        '
        Me.settingstab.BackColor = System.Drawing.Color.Transparent
        Me.settingstab.Controls.Add(Me.Label33)
        Me.settingstab.Controls.Add(Me.Label35)
        Me.settingstab.Controls.Add(Me.Panel1)
        Me.settingstab.Controls.Add(Me.Panel4)
        Me.settingstab.Controls.Add(Me.Panel18)
        Me.settingstab.Controls.Add(Me.Label12)
        Me.settingstab.Controls.Add(Me.Label15)
        Me.settingstab.Controls.Add(Me.Label16)
        Me.settingstab.Controls.Add(Me.gensettab)
        Me.settingstab.Controls.Add(Me.scansettab)
        Me.settingstab.Controls.Add(Me.procsettab)
        Me.settingstab.Location = New System.Drawing.Point(0, 51)
        Me.settingstab.Name = "settingstab"
        Me.settingstab.Size = New System.Drawing.Size(590, 345)
        Me.settingstab.TabIndex = 93
        Me.settingstab.Visible = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label33.ForeColor = System.Drawing.Color.White
        Me.Label33.Location = New System.Drawing.Point(7, 17)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(55, 21)
        Me.Label33.TabIndex = 84
        Me.Label33.Text = "<Back"
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label35.ForeColor = System.Drawing.Color.White
        Me.Label35.Location = New System.Drawing.Point(3, 17)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(587, 21)
        Me.Label35.TabIndex = 85
        Me.Label35.Text = "SETTINGS"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Location = New System.Drawing.Point(394, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(138, 2)
        Me.Panel1.TabIndex = 69
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Location = New System.Drawing.Point(217, 48)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(138, 2)
        Me.Panel4.TabIndex = 68
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Panel18.Location = New System.Drawing.Point(52, 48)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(138, 2)
        Me.Panel18.TabIndex = 67
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label12.Location = New System.Drawing.Point(390, 53)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(200, 21)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "Protection Settings"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label15.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label15.Location = New System.Drawing.Point(190, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(200, 21)
        Me.Label15.TabIndex = 70
        Me.Label15.Text = "Scanner Settings"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.DarkGray
        Me.Label16.Location = New System.Drawing.Point(1, 53)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(190, 21)
        Me.Label16.TabIndex = 67
        Me.Label16.Text = "General Settings"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gensettab
        '
        Me.gensettab.Controls.Add(Me.CheckBox22)
        Me.gensettab.Controls.Add(Me.CheckBox24)
        Me.gensettab.Controls.Add(Me.Button21)
        Me.gensettab.Controls.Add(Me.CheckBox4)
        Me.gensettab.Controls.Add(Me.CheckBox3)
        Me.gensettab.Controls.Add(Me.CheckBox2)
        Me.gensettab.Controls.Add(Me.ComboBox1)
        Me.gensettab.Controls.Add(Me.Label32)
        Me.gensettab.Controls.Add(Me.CheckBox1)
        Me.gensettab.Location = New System.Drawing.Point(0, 76)
        Me.gensettab.Name = "gensettab"
        Me.gensettab.Size = New System.Drawing.Size(588, 270)
        Me.gensettab.TabIndex = 74
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox22.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox22.Location = New System.Drawing.Point(56, 189)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(147, 25)
        Me.CheckBox22.TabIndex = 83
        Me.CheckBox22.Text = "Save update logs"
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox24.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox24.Location = New System.Drawing.Point(56, 117)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(221, 25)
        Me.CheckBox24.TabIndex = 82
        Me.CheckBox24.Text = "Enable password protection"
        Me.CheckBox24.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button21.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Button21.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.Button21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button21.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button21.Location = New System.Drawing.Point(407, 209)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(179, 54)
        Me.Button21.TabIndex = 81
        Me.Button21.Text = "Restore settings to default"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox4.Location = New System.Drawing.Point(56, 153)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(207, 25)
        Me.CheckBox4.TabIndex = 79
        Me.CheckBox4.Text = "Enable automatic updates"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox3.Location = New System.Drawing.Point(56, 83)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(207, 25)
        Me.CheckBox3.TabIndex = 78
        Me.CheckBox3.Text = "Enable Telvevik silent mode"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox2.Location = New System.Drawing.Point(56, 49)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(181, 25)
        Me.CheckBox2.TabIndex = 77
        Me.CheckBox2.Text = "Enable right click scan"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(146, 233)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(203, 21)
        Me.ComboBox1.TabIndex = 76
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label32.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label32.Location = New System.Drawing.Point(52, 232)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(85, 21)
        Me.Label32.TabIndex = 75
        Me.Label32.Text = "Language:"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox1.Location = New System.Drawing.Point(56, 16)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(211, 25)
        Me.CheckBox1.TabIndex = 74
        Me.CheckBox1.Text = "Start Telvevik with Windows"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'scansettab
        '
        Me.scansettab.Controls.Add(Me.ComboBox3)
        Me.scansettab.Controls.Add(Me.ComboBox2)
        Me.scansettab.Controls.Add(Me.ComboBox7)
        Me.scansettab.Controls.Add(Me.CheckBox10)
        Me.scansettab.Controls.Add(Me.CheckBox9)
        Me.scansettab.Controls.Add(Me.ComboBox9)
        Me.scansettab.Controls.Add(Me.CheckBox5)
        Me.scansettab.Controls.Add(Me.CheckBox26)
        Me.scansettab.Controls.Add(Me.CheckBox6)
        Me.scansettab.Controls.Add(Me.CheckBox7)
        Me.scansettab.Controls.Add(Me.CheckBox8)
        Me.scansettab.Location = New System.Drawing.Point(0, 76)
        Me.scansettab.Name = "scansettab"
        Me.scansettab.Size = New System.Drawing.Size(588, 270)
        Me.scansettab.TabIndex = 80
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"Highest Priority", "High Priority", "Normal Priority", "Low Priority", "Lowest Priority"})
        Me.ComboBox3.Location = New System.Drawing.Point(167, 158)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(186, 21)
        Me.ComboBox3.TabIndex = 82
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"5MB", "10MB", "25MB", "50MB", "100MB"})
        Me.ComboBox2.Location = New System.Drawing.Point(284, 120)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(69, 21)
        Me.ComboBox2.TabIndex = 76
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {"Low", "Medium", "High"})
        Me.ComboBox7.Location = New System.Drawing.Point(249, 19)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(104, 21)
        Me.ComboBox7.TabIndex = 83
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox10.Location = New System.Drawing.Point(61, 191)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(256, 25)
        Me.CheckBox10.TabIndex = 81
        Me.CheckBox10.Text = "Quarantine threats automatically"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox9.Location = New System.Drawing.Point(61, 156)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(99, 25)
        Me.CheckBox9.TabIndex = 80
        Me.CheckBox9.Text = "Scan with:"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'ComboBox9
        '
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Items.AddRange(New Object() {"Daily", "Weekly", "Monthly"})
        Me.ComboBox9.Location = New System.Drawing.Point(201, 228)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(152, 21)
        Me.ComboBox9.TabIndex = 87
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox5.Location = New System.Drawing.Point(61, 119)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(222, 25)
        Me.CheckBox5.TabIndex = 79
        Me.CheckBox5.Text = "Only scan files smaller than:"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox26
        '
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox26.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox26.Location = New System.Drawing.Point(61, 228)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(139, 25)
        Me.CheckBox26.TabIndex = 86
        Me.CheckBox26.Text = "Scheduled scan:"
        Me.CheckBox26.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox6.Location = New System.Drawing.Point(61, 84)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(123, 25)
        Me.CheckBox6.TabIndex = 78
        Me.CheckBox6.Text = "Save scan log"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox7.Location = New System.Drawing.Point(61, 49)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(206, 25)
        Me.CheckBox7.TabIndex = 77
        Me.CheckBox7.Text = "Only scan executable files"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox8.Location = New System.Drawing.Point(61, 17)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(182, 25)
        Me.CheckBox8.TabIndex = 74
        Me.CheckBox8.Text = "Use heuristics on scan"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'procsettab
        '
        Me.procsettab.Controls.Add(Me.Panel19)
        Me.procsettab.Controls.Add(Me.Panel20)
        Me.procsettab.Controls.Add(Me.Label18)
        Me.procsettab.Controls.Add(Me.Label19)
        Me.procsettab.Controls.Add(Me.Panel21)
        Me.procsettab.Controls.Add(Me.Label20)
        Me.procsettab.Controls.Add(Me.fguardset)
        Me.procsettab.Controls.Add(Me.usbguardset)
        Me.procsettab.Controls.Add(Me.bguardtab)
        Me.procsettab.Location = New System.Drawing.Point(0, 76)
        Me.procsettab.Name = "procsettab"
        Me.procsettab.Size = New System.Drawing.Size(588, 270)
        Me.procsettab.TabIndex = 83
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.Transparent
        Me.Panel19.Location = New System.Drawing.Point(398, 4)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(105, 2)
        Me.Panel19.TabIndex = 70
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.Transparent
        Me.Panel20.Location = New System.Drawing.Point(217, 4)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(138, 2)
        Me.Panel20.TabIndex = 69
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label18.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label18.Location = New System.Drawing.Point(406, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(173, 21)
        Me.Label18.TabIndex = 80
        Me.Label18.Text = "USB Guard"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label19.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label19.Location = New System.Drawing.Point(170, 9)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(234, 21)
        Me.Label19.TabIndex = 77
        Me.Label19.Text = "Behavior Guard"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Panel21.Location = New System.Drawing.Point(73, 4)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(100, 2)
        Me.Panel21.TabIndex = 75
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.DarkGray
        Me.Label20.Location = New System.Drawing.Point(3, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(161, 21)
        Me.Label20.TabIndex = 76
        Me.Label20.Text = "File Guard"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fguardset
        '
        Me.fguardset.Controls.Add(Me.CheckBox25)
        Me.fguardset.Controls.Add(Me.ComboBox8)
        Me.fguardset.Controls.Add(Me.Label21)
        Me.fguardset.Controls.Add(Me.ComboBox4)
        Me.fguardset.Controls.Add(Me.CheckBox12)
        Me.fguardset.Controls.Add(Me.CheckBox13)
        Me.fguardset.Controls.Add(Me.CheckBox14)
        Me.fguardset.Controls.Add(Me.CheckBox15)
        Me.fguardset.Controls.Add(Me.ComboBox5)
        Me.fguardset.Location = New System.Drawing.Point(0, 42)
        Me.fguardset.Name = "fguardset"
        Me.fguardset.Size = New System.Drawing.Size(588, 227)
        Me.fguardset.TabIndex = 81
        '
        'CheckBox25
        '
        Me.CheckBox25.AutoSize = True
        Me.CheckBox25.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox25.Location = New System.Drawing.Point(61, 118)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(164, 25)
        Me.CheckBox25.TabIndex = 91
        Me.CheckBox25.Text = "On access scanning"
        Me.CheckBox25.UseVisualStyleBackColor = True
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Items.AddRange(New Object() {"Low", "Medium", "High"})
        Me.ComboBox8.Location = New System.Drawing.Point(408, 22)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(125, 21)
        Me.ComboBox8.TabIndex = 90
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!)
        Me.Label21.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label21.Location = New System.Drawing.Point(58, 184)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(185, 21)
        Me.Label21.TabIndex = 74
        Me.Label21.Text = "If a threat is found then:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"Decide automatically", "Quarantine", "Remove", "Ask the user"})
        Me.ComboBox4.Location = New System.Drawing.Point(397, 184)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(147, 21)
        Me.ComboBox4.TabIndex = 89
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox12.Location = New System.Drawing.Point(61, 150)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(247, 25)
        Me.CheckBox12.TabIndex = 87
        Me.CheckBox12.Text = "Play a sound if a threat is found"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox13.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox13.Location = New System.Drawing.Point(61, 86)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(222, 25)
        Me.CheckBox13.TabIndex = 86
        Me.CheckBox13.Text = "Only scan files smaller than:"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox14.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox14.Location = New System.Drawing.Point(61, 20)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(182, 25)
        Me.CheckBox14.TabIndex = 85
        Me.CheckBox14.Text = "Use heuristics on scan"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox15.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox15.Location = New System.Drawing.Point(61, 53)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(206, 25)
        Me.CheckBox15.TabIndex = 84
        Me.CheckBox15.Text = "Only scan executable files"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"5MB", "10MB", "25MB", "50MB", "100MB"})
        Me.ComboBox5.Location = New System.Drawing.Point(429, 89)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(95, 21)
        Me.ComboBox5.TabIndex = 83
        '
        'usbguardset
        '
        Me.usbguardset.Controls.Add(Me.CheckBox11)
        Me.usbguardset.Controls.Add(Me.CheckBox17)
        Me.usbguardset.Location = New System.Drawing.Point(0, 42)
        Me.usbguardset.Name = "usbguardset"
        Me.usbguardset.Size = New System.Drawing.Size(588, 227)
        Me.usbguardset.TabIndex = 90
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox11.Location = New System.Drawing.Point(61, 56)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(241, 25)
        Me.CheckBox11.TabIndex = 87
        Me.CheckBox11.Text = "Play a sound if a drive is found"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox17
        '
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox17.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox17.Location = New System.Drawing.Point(61, 21)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(172, 25)
        Me.CheckBox17.TabIndex = 85
        Me.CheckBox17.Text = "Delete USB autoruns"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'bguardtab
        '
        Me.bguardtab.Controls.Add(Me.CheckBox27)
        Me.bguardtab.Controls.Add(Me.CheckBox23)
        Me.bguardtab.Controls.Add(Me.CheckBox18)
        Me.bguardtab.Controls.Add(Me.CheckBox19)
        Me.bguardtab.Controls.Add(Me.CheckBox21)
        Me.bguardtab.Location = New System.Drawing.Point(0, 42)
        Me.bguardtab.Name = "bguardtab"
        Me.bguardtab.Size = New System.Drawing.Size(588, 227)
        Me.bguardtab.TabIndex = 90
        '
        'CheckBox27
        '
        Me.CheckBox27.AutoSize = True
        Me.CheckBox27.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox27.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox27.Location = New System.Drawing.Point(61, 98)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(210, 25)
        Me.CheckBox27.TabIndex = 89
        Me.CheckBox27.Text = "Monitor suspicious scripts"
        Me.CheckBox27.UseVisualStyleBackColor = True
        '
        'CheckBox23
        '
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox23.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox23.Location = New System.Drawing.Point(61, 178)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(343, 25)
        Me.CheckBox23.TabIndex = 88
        Me.CheckBox23.Text = "Play a sound if a suspicious behavior is found"
        Me.CheckBox23.UseVisualStyleBackColor = True
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox18.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox18.Location = New System.Drawing.Point(61, 138)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(255, 25)
        Me.CheckBox18.TabIndex = 87
        Me.CheckBox18.Text = "Scan suspicious files in the cloud"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox19.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox19.Location = New System.Drawing.Point(61, 59)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(218, 25)
        Me.CheckBox19.TabIndex = 86
        Me.CheckBox19.Text = "Monitor invisible processes"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox21.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox21.Location = New System.Drawing.Point(61, 21)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(189, 25)
        Me.CheckBox21.TabIndex = 84
        Me.CheckBox21.Text = "Monitor startup entries"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'Timer2
        '
        Me.Timer2.Interval = 8000
        '
        'Timer6
        '
        Me.Timer6.Interval = 10800000
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.IncludeSubdirectories = True
        Me.FileSystemWatcher1.NotifyFilter = CType((((System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.DirectoryName) _
            Or System.IO.NotifyFilters.Attributes) _
            Or System.IO.NotifyFilters.Security), System.IO.NotifyFilters)
        Me.FileSystemWatcher1.Path = "C:\"
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'Timer4
        '
        Me.Timer4.Interval = 5000
        '
        'Timer5
        '
        Me.Timer5.Interval = 600000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(589, 400)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.FormMenu)
        Me.Controls.Add(Me.Panel22)
        Me.Controls.Add(Me.hometab)
        Me.Controls.Add(Me.scannertab)
        Me.Controls.Add(Me.threatstab)
        Me.Controls.Add(Me.toolboxtab)
        Me.Controls.Add(Me.settingstab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Telvevik Personal Guard"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FormMenu.ResumeLayout(False)
        Me.FormMenu.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hometab.ResumeLayout(False)
        Me.hometab.PerformLayout()
        Me.shieldstab.ResumeLayout(False)
        Me.shieldstab.PerformLayout()
        Me.scannertab.ResumeLayout(False)
        Me.scannertab.PerformLayout()
        Me.threatstab.ResumeLayout(False)
        Me.threatstab.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.toolboxtab.ResumeLayout(False)
        Me.toolboxtab.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel23.ResumeLayout(False)
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel24.ResumeLayout(False)
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel25.ResumeLayout(False)
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel26.ResumeLayout(False)
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel27.ResumeLayout(False)
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel28.ResumeLayout(False)
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel29.ResumeLayout(False)
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel30.ResumeLayout(False)
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.settingstab.ResumeLayout(False)
        Me.settingstab.PerformLayout()
        Me.gensettab.ResumeLayout(False)
        Me.gensettab.PerformLayout()
        Me.scansettab.ResumeLayout(False)
        Me.scansettab.PerformLayout()
        Me.procsettab.ResumeLayout(False)
        Me.fguardset.ResumeLayout(False)
        Me.fguardset.PerformLayout()
        Me.usbguardset.ResumeLayout(False)
        Me.usbguardset.PerformLayout()
        Me.bguardtab.ResumeLayout(False)
        Me.bguardtab.PerformLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
