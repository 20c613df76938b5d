Partial Class CopieDB
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CopieDB))
        Me.L_DataBaseParam = New System.Windows.Forms.GroupBox()
        Me.Srv = New System.Windows.Forms.Panel()
        Me.pw = New System.Windows.Forms.TextBox()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me.Test = New System.Windows.Forms.Button()
        Me.user = New System.Windows.Forms.TextBox()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.database = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.driver = New System.Windows.Forms.ListBox()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me.Port = New System.Windows.Forms.TextBox()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me.host = New System.Windows.Forms.TextBox()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.table = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.D_DataBaseParam = New System.Windows.Forms.GroupBox()
        Me.Dsrv = New System.Windows.Forms.Panel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Ddriver = New System.Windows.Forms.ListBox()
        Me.Dpw = New System.Windows.Forms.TextBox()
        Me.Dtest = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Ddatabase = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Duser = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Dport = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Dhost = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Tempo = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.NumUD = New System.Windows.Forms.NumericUpDown()
        Me.NotifyIcon2 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.D_last_Datetime = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.D_LastTS_NOAAJour = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.D_Last_amj_NOAAJour = New System.Windows.Forms.TextBox()
        Me.D_LastTS_Alldata = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.D_LastRecdTZ_Minimaxi = New System.Windows.Forms.TextBox()
        Me.D_LastTS_NOAAMois = New System.Windows.Forms.TextBox()
        Me.D_Last_am_NOAAMois = New System.Windows.Forms.TextBox()
        Me.LabDMinimaxi = New System.Windows.Forms.Label()
        Me.LabDData = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.D_LastTS_Data = New System.Windows.Forms.TextBox()
        Me.D_LastRecdTZ_Data = New System.Windows.Forms.TextBox()
        Me.D_LastTS_minimaxi = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PB2 = New System.Windows.Forms.PictureBox()
        Me.Statut = New System.Windows.Forms.Label()
        Me.LabLMinimaxi = New System.Windows.Forms.Label()
        Me.L_LastRecdTZ_Minimaxi = New System.Windows.Forms.TextBox()
        Me.L_LastTS_Minimaxi = New System.Windows.Forms.TextBox()
        Me.LabLData = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.L_LastRecdTZ_Data = New System.Windows.Forms.TextBox()
        Me.L_LastTS_Data = New System.Windows.Forms.TextBox()
        Me.LabDAlldata = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.QuitteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpérationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DémarreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrêtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AutomatiqueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CacherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisualiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EffaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AProposToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AideToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MiniMaxiChk = New System.Windows.Forms.CheckBox()
        Me.NOAAChk = New System.Windows.Forms.CheckBox()
        Me.AlldataChk = New System.Windows.Forms.CheckBox()
        Me.DataChk = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.SelMy = New System.Windows.Forms.Button()
        Me.RepMy = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.SelFich = New System.Windows.Forms.Button()
        Me.NomRep = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.L_DataBaseParam.SuspendLayout()
        Me.Srv.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.D_DataBaseParam.SuspendLayout()
        Me.Dsrv.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.NumUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PB2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'L_DataBaseParam
        '
        Me.L_DataBaseParam.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.L_DataBaseParam.Controls.Add(Me.Srv)
        Me.L_DataBaseParam.Controls.Add(Me.GroupBox1)
        Me.L_DataBaseParam.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.L_DataBaseParam.ForeColor = System.Drawing.Color.MidnightBlue
        Me.L_DataBaseParam.Location = New System.Drawing.Point(12, 27)
        Me.L_DataBaseParam.Name = "L_DataBaseParam"
        Me.L_DataBaseParam.Size = New System.Drawing.Size(443, 274)
        Me.L_DataBaseParam.TabIndex = 42
        Me.L_DataBaseParam.TabStop = False
        Me.L_DataBaseParam.Text = "Accès à la Base de données Source"
        '
        'Srv
        '
        Me.Srv.Controls.Add(Me.pw)
        Me.Srv.Controls.Add(Me._Label2_2)
        Me.Srv.Controls.Add(Me.Test)
        Me.Srv.Controls.Add(Me.user)
        Me.Srv.Controls.Add(Me._Label1_0)
        Me.Srv.Controls.Add(Me.database)
        Me.Srv.Controls.Add(Me.GroupBox6)
        Me.Srv.Controls.Add(Me._Label2_0)
        Me.Srv.Controls.Add(Me.Port)
        Me.Srv.Controls.Add(Me._Label1_1)
        Me.Srv.Controls.Add(Me.host)
        Me.Srv.Controls.Add(Me._Label2_1)
        Me.Srv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Srv.Location = New System.Drawing.Point(7, 36)
        Me.Srv.Name = "Srv"
        Me.Srv.Size = New System.Drawing.Size(429, 147)
        Me.Srv.TabIndex = 45
        '
        'pw
        '
        Me.pw.AcceptsReturn = True
        Me.pw.BackColor = System.Drawing.SystemColors.Window
        Me.pw.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.pw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.pw.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pw.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.pw.Location = New System.Drawing.Point(98, 94)
        Me.pw.MaxLength = 0
        Me.pw.Name = "pw"
        Me.pw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pw.Size = New System.Drawing.Size(104, 21)
        Me.pw.TabIndex = 7
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.Color.Transparent
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me._Label2_2.ForeColor = System.Drawing.Color.MidnightBlue
        Me._Label2_2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me._Label2_2.Location = New System.Drawing.Point(11, 95)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(84, 17)
        Me._Label2_2.TabIndex = 10
        Me._Label2_2.Text = "Mot de passe"
        '
        'Test
        '
        Me.Test.BackColor = System.Drawing.Color.White
        Me.Test.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Test.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Test.Location = New System.Drawing.Point(287, 120)
        Me.Test.Name = "Test"
        Me.Test.Size = New System.Drawing.Size(131, 24)
        Me.Test.TabIndex = 42
        Me.Test.Text = "Test DB Source"
        Me.Test.UseVisualStyleBackColor = False
        '
        'user
        '
        Me.user.AcceptsReturn = True
        Me.user.BackColor = System.Drawing.SystemColors.Window
        Me.user.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.user.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.user.ForeColor = System.Drawing.SystemColors.WindowText
        Me.user.Location = New System.Drawing.Point(98, 66)
        Me.user.MaxLength = 0
        Me.user.Name = "user"
        Me.user.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.user.Size = New System.Drawing.Size(104, 21)
        Me.user.TabIndex = 6
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me._Label1_0.ForeColor = System.Drawing.Color.MidnightBlue
        Me._Label1_0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me._Label1_0.Location = New System.Drawing.Point(11, 14)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(44, 17)
        Me._Label1_0.TabIndex = 1
        Me._Label1_0.Text = "Host"
        '
        'database
        '
        Me.database.AcceptsReturn = True
        Me.database.BackColor = System.Drawing.SystemColors.Window
        Me.database.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.database.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.database.ForeColor = System.Drawing.Color.MidnightBlue
        Me.database.Location = New System.Drawing.Point(98, 122)
        Me.database.MaxLength = 0
        Me.database.Name = "database"
        Me.database.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.database.Size = New System.Drawing.Size(104, 21)
        Me.database.TabIndex = 5
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.driver)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.GroupBox6.Location = New System.Drawing.Point(208, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(210, 114)
        Me.GroupBox6.TabIndex = 41
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Pilotes"
        '
        'driver
        '
        Me.driver.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.driver.ForeColor = System.Drawing.Color.MidnightBlue
        Me.driver.FormattingEnabled = True
        Me.driver.ItemHeight = 15
        Me.driver.Location = New System.Drawing.Point(6, 24)
        Me.driver.Name = "driver"
        Me.driver.Size = New System.Drawing.Size(207, 79)
        Me.driver.TabIndex = 34
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.Color.Transparent
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me._Label2_0.ForeColor = System.Drawing.Color.MidnightBlue
        Me._Label2_0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me._Label2_0.Location = New System.Drawing.Point(11, 122)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(84, 17)
        Me._Label2_0.TabIndex = 8
        Me._Label2_0.Text = "Database"
        '
        'Port
        '
        Me.Port.AcceptsReturn = True
        Me.Port.BackColor = System.Drawing.SystemColors.Window
        Me.Port.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Port.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Port.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Port.Location = New System.Drawing.Point(98, 38)
        Me.Port.MaxLength = 0
        Me.Port.Name = "Port"
        Me.Port.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Port.Size = New System.Drawing.Size(41, 21)
        Me.Port.TabIndex = 4
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me._Label1_1.ForeColor = System.Drawing.Color.MidnightBlue
        Me._Label1_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me._Label1_1.Location = New System.Drawing.Point(11, 41)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(44, 17)
        Me._Label1_1.TabIndex = 2
        Me._Label1_1.Text = "Port"
        '
        'host
        '
        Me.host.AcceptsReturn = True
        Me.host.BackColor = System.Drawing.SystemColors.Window
        Me.host.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.host.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.host.ForeColor = System.Drawing.Color.MidnightBlue
        Me.host.Location = New System.Drawing.Point(98, 10)
        Me.host.MaxLength = 0
        Me.host.Name = "host"
        Me.host.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.host.Size = New System.Drawing.Size(104, 21)
        Me.host.TabIndex = 3
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.Color.Transparent
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me._Label2_1.ForeColor = System.Drawing.Color.MidnightBlue
        Me._Label2_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me._Label2_1.Location = New System.Drawing.Point(11, 68)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(84, 17)
        Me._Label2_1.TabIndex = 9
        Me._Label2_1.Text = "Utilisateur"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.table)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.GroupBox1.Location = New System.Drawing.Point(6, 189)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(430, 79)
        Me.GroupBox1.TabIndex = 47
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Table Principale Source"
        '
        'table
        '
        Me.table.AcceptsReturn = True
        Me.table.BackColor = System.Drawing.SystemColors.Window
        Me.table.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.table.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.table.ForeColor = System.Drawing.Color.MidnightBlue
        Me.table.Location = New System.Drawing.Point(117, 20)
        Me.table.MaxLength = 0
        Me.table.Name = "table"
        Me.table.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.table.Size = New System.Drawing.Size(148, 21)
        Me.table.TabIndex = 18
        Me.table.Text = "data"
        Me.ToolTip1.SetToolTip(Me.table, "Bien respecter les " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "majuscules " &
        "minuscules")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(8, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(100, 17)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Nom de la table"
        '
        'D_DataBaseParam
        '
        Me.D_DataBaseParam.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.D_DataBaseParam.Controls.Add(Me.Dsrv)
        Me.D_DataBaseParam.Controls.Add(Me.Tempo)
        Me.D_DataBaseParam.Controls.Add(Me.Label20)
        Me.D_DataBaseParam.Controls.Add(Me.GroupBox8)
        Me.D_DataBaseParam.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.D_DataBaseParam.ForeColor = System.Drawing.Color.MidnightBlue
        Me.D_DataBaseParam.Location = New System.Drawing.Point(461, 27)
        Me.D_DataBaseParam.Name = "D_DataBaseParam"
        Me.D_DataBaseParam.Size = New System.Drawing.Size(443, 274)
        Me.D_DataBaseParam.TabIndex = 43
        Me.D_DataBaseParam.TabStop = False
        Me.D_DataBaseParam.Text = "Accès à la Base de données Cible"
        '
        'Dsrv
        '
        Me.Dsrv.Controls.Add(Me.GroupBox5)
        Me.Dsrv.Controls.Add(Me.Dpw)
        Me.Dsrv.Controls.Add(Me.Dtest)
        Me.Dsrv.Controls.Add(Me.Label5)
        Me.Dsrv.Controls.Add(Me.Ddatabase)
        Me.Dsrv.Controls.Add(Me.Label4)
        Me.Dsrv.Controls.Add(Me.Duser)
        Me.Dsrv.Controls.Add(Me.Label6)
        Me.Dsrv.Controls.Add(Me.Dport)
        Me.Dsrv.Controls.Add(Me.Label7)
        Me.Dsrv.Controls.Add(Me.Dhost)
        Me.Dsrv.Controls.Add(Me.Label8)
        Me.Dsrv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Dsrv.Location = New System.Drawing.Point(7, 36)
        Me.Dsrv.Name = "Dsrv"
        Me.Dsrv.Size = New System.Drawing.Size(430, 147)
        Me.Dsrv.TabIndex = 45
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Ddriver)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.GroupBox5.Location = New System.Drawing.Point(214, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(210, 103)
        Me.GroupBox5.TabIndex = 42
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Pilotes"
        '
        'Ddriver
        '
        Me.Ddriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Ddriver.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Ddriver.FormattingEnabled = True
        Me.Ddriver.ItemHeight = 15
        Me.Ddriver.Location = New System.Drawing.Point(0, 24)
        Me.Ddriver.Name = "Ddriver"
        Me.Ddriver.Size = New System.Drawing.Size(207, 79)
        Me.Ddriver.TabIndex = 34
        '
        'Dpw
        '
        Me.Dpw.AcceptsReturn = True
        Me.Dpw.BackColor = System.Drawing.SystemColors.Window
        Me.Dpw.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Dpw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Dpw.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dpw.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Dpw.Location = New System.Drawing.Point(98, 94)
        Me.Dpw.MaxLength = 0
        Me.Dpw.Name = "Dpw"
        Me.Dpw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Dpw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Dpw.Size = New System.Drawing.Size(104, 21)
        Me.Dpw.TabIndex = 7
        '
        'Dtest
        '
        Me.Dtest.BackColor = System.Drawing.Color.White
        Me.Dtest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Dtest.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Dtest.Location = New System.Drawing.Point(289, 120)
        Me.Dtest.Name = "Dtest"
        Me.Dtest.Size = New System.Drawing.Size(131, 24)
        Me.Dtest.TabIndex = 42
        Me.Dtest.Text = "Test DB Cible"
        Me.Dtest.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(11, 95)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(84, 17)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Mot de passe"
        '
        'Ddatabase
        '
        Me.Ddatabase.AcceptsReturn = True
        Me.Ddatabase.BackColor = System.Drawing.SystemColors.Window
        Me.Ddatabase.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Ddatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Ddatabase.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Ddatabase.Location = New System.Drawing.Point(97, 122)
        Me.Ddatabase.MaxLength = 0
        Me.Ddatabase.Name = "Ddatabase"
        Me.Ddatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ddatabase.Size = New System.Drawing.Size(105, 21)
        Me.Ddatabase.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(11, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(84, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Database"
        '
        'Duser
        '
        Me.Duser.AcceptsReturn = True
        Me.Duser.BackColor = System.Drawing.SystemColors.Window
        Me.Duser.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Duser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Duser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Duser.Location = New System.Drawing.Point(98, 66)
        Me.Duser.MaxLength = 0
        Me.Duser.Name = "Duser"
        Me.Duser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Duser.Size = New System.Drawing.Size(104, 21)
        Me.Duser.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(11, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(44, 17)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Host"
        '
        'Dport
        '
        Me.Dport.AcceptsReturn = True
        Me.Dport.BackColor = System.Drawing.SystemColors.Window
        Me.Dport.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Dport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Dport.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Dport.Location = New System.Drawing.Point(98, 38)
        Me.Dport.MaxLength = 0
        Me.Dport.Name = "Dport"
        Me.Dport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Dport.Size = New System.Drawing.Size(41, 21)
        Me.Dport.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label7.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(11, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(44, 17)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Port"
        '
        'Dhost
        '
        Me.Dhost.AcceptsReturn = True
        Me.Dhost.BackColor = System.Drawing.SystemColors.Window
        Me.Dhost.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Dhost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Dhost.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Dhost.Location = New System.Drawing.Point(98, 10)
        Me.Dhost.MaxLength = 0
        Me.Dhost.Name = "Dhost"
        Me.Dhost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Dhost.Size = New System.Drawing.Size(104, 21)
        Me.Dhost.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(11, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(84, 17)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Utilisateur"
        '
        'Tempo
        '
        Me.Tempo.Location = New System.Drawing.Point(296, 220)
        Me.Tempo.Name = "Tempo"
        Me.Tempo.Size = New System.Drawing.Size(58, 21)
        Me.Tempo.TabIndex = 53
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(255, 225)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(35, 13)
        Me.Label20.TabIndex = 52
        Me.Label20.Text = "Reste"
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.GroupBox8.Controls.Add(Me.Label24)
        Me.GroupBox8.Controls.Add(Me.NumUD)
        Me.GroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.GroupBox8.Location = New System.Drawing.Point(17, 204)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(215, 49)
        Me.GroupBox8.TabIndex = 50
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Mise à jour"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(24, 19)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(103, 13)
        Me.Label24.TabIndex = 46
        Me.Label24.Text = "Fréquence (minutes)"
        '
        'NumUD
        '
        Me.NumUD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumUD.Location = New System.Drawing.Point(148, 17)
        Me.NumUD.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumUD.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumUD.Name = "NumUD"
        Me.NumUD.Size = New System.Drawing.Size(40, 20)
        Me.NumUD.TabIndex = 45
        Me.NumUD.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'NotifyIcon2
        '
        Me.NotifyIcon2.Text = "NotifyIcon1"
        Me.NotifyIcon2.Visible = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel4.Controls.Add(Me.Label21)
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.D_last_Datetime)
        Me.Panel4.Controls.Add(Me.Label19)
        Me.Panel4.Controls.Add(Me.D_LastTS_NOAAJour)
        Me.Panel4.Controls.Add(Me.Label18)
        Me.Panel4.Controls.Add(Me.D_Last_amj_NOAAJour)
        Me.Panel4.Controls.Add(Me.D_LastTS_Alldata)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.GroupBox4)
        Me.Panel4.Controls.Add(Me.GroupBox2)
        Me.Panel4.Controls.Add(Me.LabDAlldata)
        Me.Panel4.Location = New System.Drawing.Point(12, 530)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(892, 271)
        Me.Panel4.TabIndex = 48
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label21.Location = New System.Drawing.Point(462, 187)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(63, 15)
        Me.Label21.TabIndex = 21
        Me.Label21.Text = "NOAAJour"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(10, 246)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(136, 13)
        Me.Label17.TabIndex = 56
        Me.Label17.Text = "Copyright © J. Velvevo  2018"
        '
        'D_last_Datetime
        '
        Me.D_last_Datetime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_last_Datetime.Location = New System.Drawing.Point(732, 228)
        Me.D_last_Datetime.Name = "D_last_Datetime"
        Me.D_last_Datetime.Size = New System.Drawing.Size(132, 21)
        Me.D_last_Datetime.TabIndex = 24
        Me.D_last_Datetime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label19.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(764, 209)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(76, 17)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "Datetime"
        '
        'D_LastTS_NOAAJour
        '
        Me.D_LastTS_NOAAJour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_LastTS_NOAAJour.Location = New System.Drawing.Point(599, 184)
        Me.D_LastTS_NOAAJour.Name = "D_LastTS_NOAAJour"
        Me.D_LastTS_NOAAJour.Size = New System.Drawing.Size(118, 21)
        Me.D_LastTS_NOAAJour.TabIndex = 19
        Me.D_LastTS_NOAAJour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label18.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(634, 209)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(73, 17)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Timestamp"
        '
        'D_Last_amj_NOAAJour
        '
        Me.D_Last_amj_NOAAJour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_Last_amj_NOAAJour.Location = New System.Drawing.Point(732, 185)
        Me.D_Last_amj_NOAAJour.Name = "D_Last_amj_NOAAJour"
        Me.D_Last_amj_NOAAJour.Size = New System.Drawing.Size(86, 21)
        Me.D_Last_amj_NOAAJour.TabIndex = 20
        Me.D_Last_amj_NOAAJour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'D_LastTS_Alldata
        '
        Me.D_LastTS_Alldata.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_LastTS_Alldata.Location = New System.Drawing.Point(599, 228)
        Me.D_LastTS_Alldata.Name = "D_LastTS_Alldata"
        Me.D_LastTS_Alldata.Size = New System.Drawing.Size(118, 21)
        Me.D_LastTS_Alldata.TabIndex = 21
        Me.D_LastTS_Alldata.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label14.Location = New System.Drawing.Point(364, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(170, 15)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Derniers enregistrements"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.D_LastRecdTZ_Minimaxi)
        Me.GroupBox4.Controls.Add(Me.D_LastTS_NOAAMois)
        Me.GroupBox4.Controls.Add(Me.D_Last_am_NOAAMois)
        Me.GroupBox4.Controls.Add(Me.LabDMinimaxi)
        Me.GroupBox4.Controls.Add(Me.LabDData)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.D_LastTS_Data)
        Me.GroupBox4.Controls.Add(Me.D_LastRecdTZ_Data)
        Me.GroupBox4.Controls.Add(Me.D_LastTS_minimaxi)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.GroupBox4.Location = New System.Drawing.Point(452, 29)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(425, 230)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tables Base Cible"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.Location = New System.Drawing.Point(11, 202)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 15)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Alldata"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(10, 120)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(66, 15)
        Me.Label22.TabIndex = 27
        Me.Label22.Text = "NOAAMois"
        '
        'D_LastRecdTZ_Minimaxi
        '
        Me.D_LastRecdTZ_Minimaxi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_LastRecdTZ_Minimaxi.Location = New System.Drawing.Point(280, 77)
        Me.D_LastRecdTZ_Minimaxi.Name = "D_LastRecdTZ_Minimaxi"
        Me.D_LastRecdTZ_Minimaxi.Size = New System.Drawing.Size(118, 21)
        Me.D_LastRecdTZ_Minimaxi.TabIndex = 25
        Me.D_LastRecdTZ_Minimaxi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'D_LastTS_NOAAMois
        '
        Me.D_LastTS_NOAAMois.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_LastTS_NOAAMois.Location = New System.Drawing.Point(147, 118)
        Me.D_LastTS_NOAAMois.Name = "D_LastTS_NOAAMois"
        Me.D_LastTS_NOAAMois.Size = New System.Drawing.Size(118, 21)
        Me.D_LastTS_NOAAMois.TabIndex = 25
        Me.D_LastTS_NOAAMois.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'D_Last_am_NOAAMois
        '
        Me.D_Last_am_NOAAMois.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_Last_am_NOAAMois.Location = New System.Drawing.Point(280, 118)
        Me.D_Last_am_NOAAMois.Name = "D_Last_am_NOAAMois"
        Me.D_Last_am_NOAAMois.Size = New System.Drawing.Size(86, 21)
        Me.D_Last_am_NOAAMois.TabIndex = 26
        Me.D_Last_am_NOAAMois.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabDMinimaxi
        '
        Me.LabDMinimaxi.AutoSize = True
        Me.LabDMinimaxi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabDMinimaxi.Location = New System.Drawing.Point(10, 80)
        Me.LabDMinimaxi.Name = "LabDMinimaxi"
        Me.LabDMinimaxi.Size = New System.Drawing.Size(58, 15)
        Me.LabDMinimaxi.TabIndex = 20
        Me.LabDMinimaxi.Text = "Minimaxi"
        '
        'LabDData
        '
        Me.LabDData.AutoSize = True
        Me.LabDData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabDData.Location = New System.Drawing.Point(10, 40)
        Me.LabDData.Name = "LabDData"
        Me.LabDData.Size = New System.Drawing.Size(33, 15)
        Me.LabDData.TabIndex = 18
        Me.LabDData.Text = "Data"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label13.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(322, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(76, 17)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "RecdateTZ"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label16.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(182, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(73, 17)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Timestamp"
        '
        'D_LastTS_Data
        '
        Me.D_LastTS_Data.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_LastTS_Data.Location = New System.Drawing.Point(147, 38)
        Me.D_LastTS_Data.Name = "D_LastTS_Data"
        Me.D_LastTS_Data.Size = New System.Drawing.Size(118, 21)
        Me.D_LastTS_Data.TabIndex = 11
        Me.D_LastTS_Data.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'D_LastRecdTZ_Data
        '
        Me.D_LastRecdTZ_Data.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_LastRecdTZ_Data.Location = New System.Drawing.Point(280, 38)
        Me.D_LastRecdTZ_Data.Name = "D_LastRecdTZ_Data"
        Me.D_LastRecdTZ_Data.Size = New System.Drawing.Size(118, 21)
        Me.D_LastRecdTZ_Data.TabIndex = 12
        Me.D_LastRecdTZ_Data.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'D_LastTS_minimaxi
        '
        Me.D_LastTS_minimaxi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_LastTS_minimaxi.Location = New System.Drawing.Point(147, 78)
        Me.D_LastTS_minimaxi.Name = "D_LastTS_minimaxi"
        Me.D_LastTS_minimaxi.Size = New System.Drawing.Size(118, 21)
        Me.D_LastTS_minimaxi.TabIndex = 11
        Me.D_LastTS_minimaxi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PB2)
        Me.GroupBox2.Controls.Add(Me.Statut)
        Me.GroupBox2.Controls.Add(Me.LabLMinimaxi)
        Me.GroupBox2.Controls.Add(Me.L_LastRecdTZ_Minimaxi)
        Me.GroupBox2.Controls.Add(Me.L_LastTS_Minimaxi)
        Me.GroupBox2.Controls.Add(Me.LabLData)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.L_LastRecdTZ_Data)
        Me.GroupBox2.Controls.Add(Me.L_LastTS_Data)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.GroupBox2.Location = New System.Drawing.Point(15, 29)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(411, 230)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tables Base Source"
        '
        'PB2
        '
        Me.PB2.Location = New System.Drawing.Point(312, 186)
        Me.PB2.Name = "PB2"
        Me.PB2.Size = New System.Drawing.Size(34, 33)
        Me.PB2.TabIndex = 20
        Me.PB2.TabStop = False
        '
        'Statut
        '
        Me.Statut.AutoSize = True
        Me.Statut.Location = New System.Drawing.Point(7, 124)
        Me.Statut.Name = "Statut"
        Me.Statut.Size = New System.Drawing.Size(0, 15)
        Me.Statut.TabIndex = 18
        '
        'LabLMinimaxi
        '
        Me.LabLMinimaxi.AutoSize = True
        Me.LabLMinimaxi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabLMinimaxi.Location = New System.Drawing.Point(7, 78)
        Me.LabLMinimaxi.Name = "LabLMinimaxi"
        Me.LabLMinimaxi.Size = New System.Drawing.Size(58, 15)
        Me.LabLMinimaxi.TabIndex = 17
        Me.LabLMinimaxi.Text = "Minimaxi"
        '
        'L_LastRecdTZ_Minimaxi
        '
        Me.L_LastRecdTZ_Minimaxi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_LastRecdTZ_Minimaxi.Location = New System.Drawing.Point(267, 76)
        Me.L_LastRecdTZ_Minimaxi.Name = "L_LastRecdTZ_Minimaxi"
        Me.L_LastRecdTZ_Minimaxi.Size = New System.Drawing.Size(118, 21)
        Me.L_LastRecdTZ_Minimaxi.TabIndex = 16
        Me.L_LastRecdTZ_Minimaxi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_LastTS_Minimaxi
        '
        Me.L_LastTS_Minimaxi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_LastTS_Minimaxi.Location = New System.Drawing.Point(138, 76)
        Me.L_LastTS_Minimaxi.Name = "L_LastTS_Minimaxi"
        Me.L_LastTS_Minimaxi.Size = New System.Drawing.Size(118, 21)
        Me.L_LastTS_Minimaxi.TabIndex = 15
        Me.L_LastTS_Minimaxi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabLData
        '
        Me.LabLData.AutoSize = True
        Me.LabLData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabLData.Location = New System.Drawing.Point(7, 40)
        Me.LabLData.Name = "LabLData"
        Me.LabLData.Size = New System.Drawing.Size(33, 15)
        Me.LabLData.TabIndex = 11
        Me.LabLData.Text = "Data"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label11.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(309, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(76, 17)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "RecdateTZ"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label10.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(183, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(73, 17)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Timestamp"
        '
        'L_LastRecdTZ_Data
        '
        Me.L_LastRecdTZ_Data.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_LastRecdTZ_Data.Location = New System.Drawing.Point(267, 38)
        Me.L_LastRecdTZ_Data.Name = "L_LastRecdTZ_Data"
        Me.L_LastRecdTZ_Data.Size = New System.Drawing.Size(118, 21)
        Me.L_LastRecdTZ_Data.TabIndex = 1
        Me.L_LastRecdTZ_Data.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_LastTS_Data
        '
        Me.L_LastTS_Data.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_LastTS_Data.Location = New System.Drawing.Point(138, 38)
        Me.L_LastTS_Data.Name = "L_LastTS_Data"
        Me.L_LastTS_Data.Size = New System.Drawing.Size(118, 21)
        Me.L_LastTS_Data.TabIndex = 0
        Me.L_LastTS_Data.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabDAlldata
        '
        Me.LabDAlldata.AutoSize = True
        Me.LabDAlldata.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabDAlldata.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LabDAlldata.Location = New System.Drawing.Point(462, 233)
        Me.LabDAlldata.Name = "LabDAlldata"
        Me.LabDAlldata.Size = New System.Drawing.Size(44, 15)
        Me.LabDAlldata.TabIndex = 19
        Me.LabDAlldata.Text = "Alldata"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuitteToolStripMenuItem, Me.OpérationToolStripMenuItem, Me.CacherToolStripMenuItem, Me.LogsToolStripMenuItem, Me.ToolStripMenuItem5})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(917, 24)
        Me.MenuStrip1.TabIndex = 52
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'QuitteToolStripMenuItem
        '
        Me.QuitteToolStripMenuItem.Name = "QuitteToolStripMenuItem"
        Me.QuitteToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.QuitteToolStripMenuItem.Text = "Quitte"
        '
        'OpérationToolStripMenuItem
        '
        Me.OpérationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DémarreToolStripMenuItem, Me.ArrêtToolStripMenuItem, Me.ToolStripSeparator1, Me.AutomatiqueToolStripMenuItem})
        Me.OpérationToolStripMenuItem.Name = "OpérationToolStripMenuItem"
        Me.OpérationToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.OpérationToolStripMenuItem.Text = "Opération"
        '
        'DémarreToolStripMenuItem
        '
        Me.DémarreToolStripMenuItem.Name = "DémarreToolStripMenuItem"
        Me.DémarreToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.DémarreToolStripMenuItem.Text = "Démarrer"
        '
        'ArrêtToolStripMenuItem
        '
        Me.ArrêtToolStripMenuItem.Name = "ArrêtToolStripMenuItem"
        Me.ArrêtToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ArrêtToolStripMenuItem.Text = "Arrêter"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(141, 6)
        '
        'AutomatiqueToolStripMenuItem
        '
        Me.AutomatiqueToolStripMenuItem.CheckOnClick = True
        Me.AutomatiqueToolStripMenuItem.Name = "AutomatiqueToolStripMenuItem"
        Me.AutomatiqueToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.AutomatiqueToolStripMenuItem.Text = "Automatique"
        '
        'CacherToolStripMenuItem
        '
        Me.CacherToolStripMenuItem.Name = "CacherToolStripMenuItem"
        Me.CacherToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.CacherToolStripMenuItem.Text = "Cacher"
        '
        'LogsToolStripMenuItem
        '
        Me.LogsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VisualiseToolStripMenuItem, Me.EffaceToolStripMenuItem})
        Me.LogsToolStripMenuItem.Name = "LogsToolStripMenuItem"
        Me.LogsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.LogsToolStripMenuItem.Text = "Logs"
        '
        'VisualiseToolStripMenuItem
        '
        Me.VisualiseToolStripMenuItem.Name = "VisualiseToolStripMenuItem"
        Me.VisualiseToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.VisualiseToolStripMenuItem.Text = "Visualise"
        '
        'EffaceToolStripMenuItem
        '
        Me.EffaceToolStripMenuItem.Name = "EffaceToolStripMenuItem"
        Me.EffaceToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.EffaceToolStripMenuItem.Text = "Efface"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AProposToolStripMenuItem2, Me.AideToolStripMenuItem1})
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem5.Text = "?"
        '
        'AProposToolStripMenuItem2
        '
        Me.AProposToolStripMenuItem2.Name = "AProposToolStripMenuItem2"
        Me.AProposToolStripMenuItem2.Size = New System.Drawing.Size(122, 22)
        Me.AProposToolStripMenuItem2.Text = "A propos"
        '
        'AideToolStripMenuItem1
        '
        Me.AideToolStripMenuItem1.Name = "AideToolStripMenuItem1"
        Me.AideToolStripMenuItem1.Size = New System.Drawing.Size(122, 22)
        Me.AideToolStripMenuItem1.Text = "Aide"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.BackColor = System.Drawing.Color.Red
        Me.ToolTip1.ForeColor = System.Drawing.SystemColors.Info
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel2.Controls.Add(Me.MiniMaxiChk)
        Me.Panel2.Controls.Add(Me.NOAAChk)
        Me.Panel2.Controls.Add(Me.AlldataChk)
        Me.Panel2.Controls.Add(Me.DataChk)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(12, 456)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(892, 68)
        Me.Panel2.TabIndex = 61
        '
        'MiniMaxiChk
        '
        Me.MiniMaxiChk.AutoSize = True
        Me.MiniMaxiChk.ForeColor = System.Drawing.Color.MidnightBlue
        Me.MiniMaxiChk.Location = New System.Drawing.Point(272, 37)
        Me.MiniMaxiChk.Name = "MiniMaxiChk"
        Me.MiniMaxiChk.Size = New System.Drawing.Size(99, 17)
        Me.MiniMaxiChk.TabIndex = 7
        Me.MiniMaxiChk.Text = "Table  Minimaxi"
        Me.MiniMaxiChk.UseVisualStyleBackColor = True
        '
        'NOAAChk
        '
        Me.NOAAChk.AutoSize = True
        Me.NOAAChk.ForeColor = System.Drawing.Color.MidnightBlue
        Me.NOAAChk.Location = New System.Drawing.Point(751, 37)
        Me.NOAAChk.Name = "NOAAChk"
        Me.NOAAChk.Size = New System.Drawing.Size(91, 17)
        Me.NOAAChk.TabIndex = 6
        Me.NOAAChk.Text = "Tables NOAA"
        Me.NOAAChk.UseVisualStyleBackColor = True
        '
        'AlldataChk
        '
        Me.AlldataChk.AutoSize = True
        Me.AlldataChk.ForeColor = System.Drawing.Color.MidnightBlue
        Me.AlldataChk.Location = New System.Drawing.Point(517, 37)
        Me.AlldataChk.Name = "AlldataChk"
        Me.AlldataChk.Size = New System.Drawing.Size(88, 17)
        Me.AlldataChk.TabIndex = 5
        Me.AlldataChk.Text = "Table Alldata"
        Me.AlldataChk.UseVisualStyleBackColor = True
        '
        'DataChk
        '
        Me.DataChk.AutoSize = True
        Me.DataChk.ForeColor = System.Drawing.Color.MidnightBlue
        Me.DataChk.Location = New System.Drawing.Point(47, 37)
        Me.DataChk.Name = "DataChk"
        Me.DataChk.Size = New System.Drawing.Size(79, 17)
        Me.DataChk.TabIndex = 4
        Me.DataChk.Text = "Table Data"
        Me.DataChk.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label1.Location = New System.Drawing.Point(364, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Tables à dupliquer ou créer"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel1.Controls.Add(Me.GroupBox9)
        Me.Panel1.Controls.Add(Me.GroupBox7)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Location = New System.Drawing.Point(12, 307)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(892, 143)
        Me.Panel1.TabIndex = 62
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.GroupBox9.Controls.Add(Me.SelMy)
        Me.GroupBox9.Controls.Add(Me.RepMy)
        Me.GroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.ForeColor = System.Drawing.Color.MidnightBlue
        Me.GroupBox9.Location = New System.Drawing.Point(10, 91)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(420, 49)
        Me.GroupBox9.TabIndex = 52
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Répertoire de MySQL (\bin)"
        '
        'SelMy
        '
        Me.SelMy.BackColor = System.Drawing.Color.White
        Me.SelMy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelMy.ForeColor = System.Drawing.Color.MidnightBlue
        Me.SelMy.Location = New System.Drawing.Point(281, 15)
        Me.SelMy.Name = "SelMy"
        Me.SelMy.Size = New System.Drawing.Size(131, 28)
        Me.SelMy.TabIndex = 38
        Me.SelMy.Text = "Sélectionner"
        Me.SelMy.UseVisualStyleBackColor = False
        '
        'RepMy
        '
        Me.RepMy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RepMy.Location = New System.Drawing.Point(18, 20)
        Me.RepMy.Name = "RepMy"
        Me.RepMy.Size = New System.Drawing.Size(223, 20)
        Me.RepMy.TabIndex = 39
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.GroupBox7.Controls.Add(Me.SelFich)
        Me.GroupBox7.Controls.Add(Me.NomRep)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.Color.MidnightBlue
        Me.GroupBox7.Location = New System.Drawing.Point(10, 38)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(420, 49)
        Me.GroupBox7.TabIndex = 49
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Répertoire de travail"
        '
        'SelFich
        '
        Me.SelFich.BackColor = System.Drawing.Color.White
        Me.SelFich.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelFich.ForeColor = System.Drawing.Color.MidnightBlue
        Me.SelFich.Location = New System.Drawing.Point(281, 15)
        Me.SelFich.Name = "SelFich"
        Me.SelFich.Size = New System.Drawing.Size(131, 28)
        Me.SelFich.TabIndex = 38
        Me.SelFich.Text = "Sélectionner"
        Me.SelFich.UseVisualStyleBackColor = False
        '
        'NomRep
        '
        Me.NomRep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NomRep.Location = New System.Drawing.Point(18, 20)
        Me.NomRep.Name = "NomRep"
        Me.NomRep.Size = New System.Drawing.Size(223, 20)
        Me.NomRep.TabIndex = 39
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label12.Location = New System.Drawing.Point(372, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(149, 15)
        Me.Label12.TabIndex = 51
        Me.Label12.Text = "Paramètres Communs"
        '
        'CopieDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(917, 808)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.D_DataBaseParam)
        Me.Controls.Add(Me.L_DataBaseParam)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CopieDB"
        Me.Text = "Copie DB locale vers DB distante"
        Me.L_DataBaseParam.ResumeLayout(False)
        Me.Srv.ResumeLayout(False)
        Me.Srv.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.D_DataBaseParam.ResumeLayout(False)
        Me.D_DataBaseParam.PerformLayout()
        Me.Dsrv.ResumeLayout(False)
        Me.Dsrv.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.NumUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PB2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents L_DataBaseParam As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents table As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents database As System.Windows.Forms.TextBox
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Friend WithEvents Srv As System.Windows.Forms.Panel
    Public WithEvents pw As System.Windows.Forms.TextBox
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents user As System.Windows.Forms.TextBox
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents driver As System.Windows.Forms.ListBox
    Public WithEvents Port As System.Windows.Forms.TextBox
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents host As System.Windows.Forms.TextBox
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Friend WithEvents Test As System.Windows.Forms.Button
    Friend WithEvents D_DataBaseParam As System.Windows.Forms.GroupBox
    Public WithEvents Ddatabase As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Dsrv As System.Windows.Forms.Panel
    Public WithEvents Dpw As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Duser As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Dport As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Dhost As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Dtest As System.Windows.Forms.Button
    Friend WithEvents NotifyIcon2 As System.Windows.Forms.NotifyIcon
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents D_LastRecdTZ_Data As System.Windows.Forms.TextBox
    Friend WithEvents D_LastTS_Data As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents L_LastRecdTZ_Data As System.Windows.Forms.TextBox
    Friend WithEvents L_LastTS_Data As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Ddriver As System.Windows.Forms.ListBox
    Friend WithEvents D_LastTS_minimaxi As System.Windows.Forms.TextBox
    Friend WithEvents LabLData As System.Windows.Forms.Label
    Friend WithEvents LabDMinimaxi As System.Windows.Forms.Label
    Friend WithEvents LabDAlldata As System.Windows.Forms.Label
    Friend WithEvents LabDData As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LabLMinimaxi As System.Windows.Forms.Label
    Friend WithEvents L_LastRecdTZ_Minimaxi As System.Windows.Forms.TextBox
    Friend WithEvents L_LastTS_Minimaxi As System.Windows.Forms.TextBox
    Friend WithEvents D_LastTS_Alldata As System.Windows.Forms.TextBox
    Friend WithEvents NumUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents QuitteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpérationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DémarreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArrêtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AutomatiqueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents CacherToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LogsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VisualiseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EffaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents AProposToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents AideToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents Label17 As Label
    Friend WithEvents D_last_Datetime As TextBox
    Public WithEvents Label19 As Label
    Public WithEvents Label18 As Label
    Friend WithEvents Statut As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents D_LastRecdTZ_Minimaxi As TextBox
    Friend WithEvents Tempo As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents D_LastTS_NOAAJour As TextBox
    Friend WithEvents D_Last_amj_NOAAJour As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents D_LastTS_NOAAMois As TextBox
    Friend WithEvents D_Last_am_NOAAMois As TextBox
    Friend WithEvents Timer2 As Timer
    Friend WithEvents PB2 As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Panel2 As Panel
    Friend WithEvents MiniMaxiChk As CheckBox
    Friend WithEvents NOAAChk As CheckBox
    Friend WithEvents AlldataChk As CheckBox
    Friend WithEvents DataChk As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents SelMy As Button
    Friend WithEvents RepMy As TextBox
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents SelFich As Button
    Friend WithEvents NomRep As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents FolderBrowserDialog2 As FolderBrowserDialog
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label3 As Label
End Class
