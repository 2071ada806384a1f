Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.m = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WeiterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernAlsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportCG6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportCG5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportCG6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DruckerEinstellenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MessfahrtBearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MessfahrtHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MessfahrtLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GravimeterBearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GravimeterHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GravimeterLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MessungBearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MessungHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MessungLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AblesungHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AblesungLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MessfahrtdriftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GravimeterdriftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MessungTestenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.grdFah = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pan = New System.Windows.Forms.Panel()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.cmdGmsDrift = New System.Windows.Forms.Button()
        Me.cmdFahDrift = New System.Windows.Forms.Button()
        Me.cmdMesTest = New System.Windows.Forms.Button()
        Me.cmdMesEdit = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdAblDel = New System.Windows.Forms.Button()
        Me.cmdAblAdd = New System.Windows.Forms.Button()
        Me.cmdCheckIn = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdRead = New System.Windows.Forms.Button()
        Me.cmbMes = New System.Windows.Forms.ComboBox()
        Me.cmdMesDel = New System.Windows.Forms.Button()
        Me.cmdMesAdd = New System.Windows.Forms.Button()
        Me.cmdNeu = New System.Windows.Forms.Button()
        Me.cmbGms = New System.Windows.Forms.ComboBox()
        Me.cmdGmsEdit = New System.Windows.Forms.Button()
        Me.cmdGmsDel = New System.Windows.Forms.Button()
        Me.cmdGmsAdd = New System.Windows.Forms.Button()
        Me.cmbFah = New System.Windows.Forms.ComboBox()
        Me.cmdFahEdit = New System.Windows.Forms.Button()
        Me.cmdFahDel = New System.Windows.Forms.Button()
        Me.cmdFahAdd = New System.Windows.Forms.Button()
        Me.grdGms = New System.Windows.Forms.DataGridView()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdMes = New System.Windows.Forms.DataGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdAbl = New System.Windows.Forms.DataGridView()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.m.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.grdFah, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan.SuspendLayout()
        CType(Me.grdGms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdMes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAbl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'm
        '
        Me.m.GripMargin = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.m.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.m.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.BearbeitenToolStripMenuItem, Me.ToolStripMenuItem6, Me.HilfeToolStripMenuItem})
        Me.m.Location = New System.Drawing.Point(0, 0)
        Me.m.Name = "m"
        Me.m.Size = New System.Drawing.Size(855, 36)
        Me.m.TabIndex = 0
        Me.m.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WeiterToolStripMenuItem, Me.NeuToolStripMenuItem, Me.ÖffnenToolStripMenuItem, Me.SpeichernToolStripMenuItem, Me.SpeichernAlsToolStripMenuItem, Me.ToolStripMenuItem1, Me.ImportCG6ToolStripMenuItem, Me.ToolStripSeparator1, Me.DruckerEinstellenToolStripMenuItem, Me.BeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(69, 29)
        Me.DateiToolStripMenuItem.Text = "Datei"
        '
        'WeiterToolStripMenuItem
        '
        Me.WeiterToolStripMenuItem.Image = My.Resources.Resources.check_in_16x16
        Me.WeiterToolStripMenuItem.Name = "WeiterToolStripMenuItem"
        Me.WeiterToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.WeiterToolStripMenuItem.Size = New System.Drawing.Size(257, 34)
        Me.WeiterToolStripMenuItem.Text = "Weiter..."
        '
        'NeuToolStripMenuItem
        '
        Me.NeuToolStripMenuItem.Image = My.Resources.Resources.file_16x16
        Me.NeuToolStripMenuItem.Name = "NeuToolStripMenuItem"
        Me.NeuToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NeuToolStripMenuItem.Size = New System.Drawing.Size(257, 34)
        Me.NeuToolStripMenuItem.Text = "Neu"
        '
        'ÖffnenToolStripMenuItem
        '
        Me.ÖffnenToolStripMenuItem.Image = CType(resources.GetObject("ÖffnenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ÖffnenToolStripMenuItem.Name = "ÖffnenToolStripMenuItem"
        Me.ÖffnenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.ÖffnenToolStripMenuItem.Size = New System.Drawing.Size(270, 34)
        Me.ÖffnenToolStripMenuItem.Text = "Öffnen"
        '
        'SpeichernToolStripMenuItem
        '
        Me.SpeichernToolStripMenuItem.Enabled = False
        Me.SpeichernToolStripMenuItem.Image = My.Resources.Resources.save_16x16
        Me.SpeichernToolStripMenuItem.Name = "SpeichernToolStripMenuItem"
        Me.SpeichernToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SpeichernToolStripMenuItem.Size = New System.Drawing.Size(257, 34)
        Me.SpeichernToolStripMenuItem.Text = "Speichern"
        '
        'SpeichernAlsToolStripMenuItem
        '
        Me.SpeichernAlsToolStripMenuItem.Enabled = False
        Me.SpeichernAlsToolStripMenuItem.Image = My.Resources.Resources.save_as_16x16
        Me.SpeichernAlsToolStripMenuItem.Name = "SpeichernAlsToolStripMenuItem"
        Me.SpeichernAlsToolStripMenuItem.Size = New System.Drawing.Size(257, 34)
        Me.SpeichernAlsToolStripMenuItem.Text = "Speichern als"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(254, 6)
        '
        'ImportCG6ToolStripMenuItem
        '
        Me.ImportCG6ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportCG5, Me.ImportCG6})
        Me.ImportCG6ToolStripMenuItem.Image = CType(resources.GetObject("ImportCG6ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImportCG6ToolStripMenuItem.Name = "ImportCG6ToolStripMenuItem"
        Me.ImportCG6ToolStripMenuItem.Size = New System.Drawing.Size(257, 34)
        Me.ImportCG6ToolStripMenuItem.Text = "Datenimport"
        '
        'ImportCG5
        '
        Me.ImportCG5.Name = "ImportCG5"
        Me.ImportCG5.Size = New System.Drawing.Size(213, 34)
        Me.ImportCG5.Text = "Scintrex CG5"
        '
        'ImportCG6
        '
        Me.ImportCG6.Name = "ImportCG6"
        Me.ImportCG6.Size = New System.Drawing.Size(213, 34)
        Me.ImportCG6.Text = "Scintrex CG6"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(254, 6)
        '
        'DruckerEinstellenToolStripMenuItem
        '
        Me.DruckerEinstellenToolStripMenuItem.Enabled = False
        Me.DruckerEinstellenToolStripMenuItem.Image = My.Resources.Resources.print_16x16
        Me.DruckerEinstellenToolStripMenuItem.Name = "DruckerEinstellenToolStripMenuItem"
        Me.DruckerEinstellenToolStripMenuItem.Size = New System.Drawing.Size(257, 34)
        Me.DruckerEinstellenToolStripMenuItem.Text = "Drucker einstellen"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Image = My.Resources.Resources.error_16x16
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(257, 34)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'BearbeitenToolStripMenuItem
        '
        Me.BearbeitenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MessfahrtBearbeitenToolStripMenuItem, Me.MessfahrtHinzufügenToolStripMenuItem, Me.MessfahrtLöschenToolStripMenuItem, Me.ToolStripMenuItem2, Me.GravimeterBearbeitenToolStripMenuItem, Me.GravimeterHinzufügenToolStripMenuItem, Me.GravimeterLöschenToolStripMenuItem, Me.ToolStripMenuItem5, Me.MessungBearbeitenToolStripMenuItem, Me.MessungHinzufügenToolStripMenuItem, Me.MessungLöschenToolStripMenuItem, Me.ToolStripMenuItem3, Me.AblesungHinzufügenToolStripMenuItem, Me.AblesungLöschenToolStripMenuItem, Me.ToolStripMenuItem4, Me.MessfahrtdriftToolStripMenuItem, Me.GravimeterdriftToolStripMenuItem, Me.MessungTestenToolStripMenuItem})
        Me.BearbeitenToolStripMenuItem.Name = "BearbeitenToolStripMenuItem"
        Me.BearbeitenToolStripMenuItem.Size = New System.Drawing.Size(111, 29)
        Me.BearbeitenToolStripMenuItem.Text = "Bearbeiten"
        '
        'MessfahrtBearbeitenToolStripMenuItem
        '
        Me.MessfahrtBearbeitenToolStripMenuItem.Enabled = False
        Me.MessfahrtBearbeitenToolStripMenuItem.Image = My.Resources.Resources.edit_16x16
        Me.MessfahrtBearbeitenToolStripMenuItem.Name = "MessfahrtBearbeitenToolStripMenuItem"
        Me.MessfahrtBearbeitenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.MessfahrtBearbeitenToolStripMenuItem.Text = "Messfahrt bearbeiten"
        '
        'MessfahrtHinzufügenToolStripMenuItem
        '
        Me.MessfahrtHinzufügenToolStripMenuItem.Enabled = False
        Me.MessfahrtHinzufügenToolStripMenuItem.Image = My.Resources.Resources.add_16x16
        Me.MessfahrtHinzufügenToolStripMenuItem.Name = "MessfahrtHinzufügenToolStripMenuItem"
        Me.MessfahrtHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.MessfahrtHinzufügenToolStripMenuItem.Text = "Messfahrt hinzufügen"
        '
        'MessfahrtLöschenToolStripMenuItem
        '
        Me.MessfahrtLöschenToolStripMenuItem.Enabled = False
        Me.MessfahrtLöschenToolStripMenuItem.Image = My.Resources.Resources.delete_16x16
        Me.MessfahrtLöschenToolStripMenuItem.Name = "MessfahrtLöschenToolStripMenuItem"
        Me.MessfahrtLöschenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.MessfahrtLöschenToolStripMenuItem.Text = "Messfahrt löschen"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(375, 6)
        '
        'GravimeterBearbeitenToolStripMenuItem
        '
        Me.GravimeterBearbeitenToolStripMenuItem.Enabled = False
        Me.GravimeterBearbeitenToolStripMenuItem.Image = CType(resources.GetObject("GravimeterBearbeitenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GravimeterBearbeitenToolStripMenuItem.Name = "GravimeterBearbeitenToolStripMenuItem"
        Me.GravimeterBearbeitenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.GravimeterBearbeitenToolStripMenuItem.Text = "Gravimeter bearbeiten"
        '
        'GravimeterHinzufügenToolStripMenuItem
        '
        Me.GravimeterHinzufügenToolStripMenuItem.Enabled = False
        Me.GravimeterHinzufügenToolStripMenuItem.Image = CType(resources.GetObject("GravimeterHinzufügenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GravimeterHinzufügenToolStripMenuItem.Name = "GravimeterHinzufügenToolStripMenuItem"
        Me.GravimeterHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.GravimeterHinzufügenToolStripMenuItem.Text = "Gravimeter hinzufügen"
        '
        'GravimeterLöschenToolStripMenuItem
        '
        Me.GravimeterLöschenToolStripMenuItem.Enabled = False
        Me.GravimeterLöschenToolStripMenuItem.Image = CType(resources.GetObject("GravimeterLöschenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GravimeterLöschenToolStripMenuItem.Name = "GravimeterLöschenToolStripMenuItem"
        Me.GravimeterLöschenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.GravimeterLöschenToolStripMenuItem.Text = "Gravimeter löschen"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(375, 6)
        '
        'MessungBearbeitenToolStripMenuItem
        '
        Me.MessungBearbeitenToolStripMenuItem.Enabled = False
        Me.MessungBearbeitenToolStripMenuItem.Image = My.Resources.Resources.edit_16x16
        Me.MessungBearbeitenToolStripMenuItem.Name = "MessungBearbeitenToolStripMenuItem"
        Me.MessungBearbeitenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.MessungBearbeitenToolStripMenuItem.Text = "Messung bearbeiten"
        '
        'MessungHinzufügenToolStripMenuItem
        '
        Me.MessungHinzufügenToolStripMenuItem.Enabled = False
        Me.MessungHinzufügenToolStripMenuItem.Image = CType(resources.GetObject("MessungHinzufügenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MessungHinzufügenToolStripMenuItem.Name = "MessungHinzufügenToolStripMenuItem"
        Me.MessungHinzufügenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.MessungHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.MessungHinzufügenToolStripMenuItem.Text = "Messung hinzufügen"
        '
        'MessungLöschenToolStripMenuItem
        '
        Me.MessungLöschenToolStripMenuItem.Enabled = False
        Me.MessungLöschenToolStripMenuItem.Image = CType(resources.GetObject("MessungLöschenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MessungLöschenToolStripMenuItem.Name = "MessungLöschenToolStripMenuItem"
        Me.MessungLöschenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.MessungLöschenToolStripMenuItem.Text = "Messung löschen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(375, 6)
        '
        'AblesungHinzufügenToolStripMenuItem
        '
        Me.AblesungHinzufügenToolStripMenuItem.Enabled = False
        Me.AblesungHinzufügenToolStripMenuItem.Image = CType(resources.GetObject("AblesungHinzufügenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AblesungHinzufügenToolStripMenuItem.Name = "AblesungHinzufügenToolStripMenuItem"
        Me.AblesungHinzufügenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AblesungHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.AblesungHinzufügenToolStripMenuItem.Text = "Ablesung hinzufügen"
        '
        'AblesungLöschenToolStripMenuItem
        '
        Me.AblesungLöschenToolStripMenuItem.Enabled = False
        Me.AblesungLöschenToolStripMenuItem.Image = CType(resources.GetObject("AblesungLöschenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AblesungLöschenToolStripMenuItem.Name = "AblesungLöschenToolStripMenuItem"
        Me.AblesungLöschenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.AblesungLöschenToolStripMenuItem.Text = "Ablesung löschen"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(375, 6)
        '
        'MessfahrtdriftToolStripMenuItem
        '
        Me.MessfahrtdriftToolStripMenuItem.Enabled = False
        Me.MessfahrtdriftToolStripMenuItem.Image = My.Resources.Resources.messfahrtdrift3_16x16
        Me.MessfahrtdriftToolStripMenuItem.Name = "MessfahrtdriftToolStripMenuItem"
        Me.MessfahrtdriftToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.MessfahrtdriftToolStripMenuItem.Text = "Messfahrtdrift"
        '
        'GravimeterdriftToolStripMenuItem
        '
        Me.GravimeterdriftToolStripMenuItem.Enabled = False
        Me.GravimeterdriftToolStripMenuItem.Image = My.Resources.Resources.gravimeterdrift_16x16
        Me.GravimeterdriftToolStripMenuItem.Name = "GravimeterdriftToolStripMenuItem"
        Me.GravimeterdriftToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.GravimeterdriftToolStripMenuItem.Text = "Gravimeterdrift"
        '
        'MessungTestenToolStripMenuItem
        '
        Me.MessungTestenToolStripMenuItem.Enabled = False
        Me.MessungTestenToolStripMenuItem.Image = My.Resources.Resources.ok_16x16
        Me.MessungTestenToolStripMenuItem.Name = "MessungTestenToolStripMenuItem"
        Me.MessungTestenToolStripMenuItem.Size = New System.Drawing.Size(378, 34)
        Me.MessungTestenToolStripMenuItem.Text = "Messungs-/Ablesungs reduzieren"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionenToolStripMenuItem1})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(103, 29)
        Me.ToolStripMenuItem6.Text = "Optionen"
        '
        'OptionenToolStripMenuItem1
        '
        Me.OptionenToolStripMenuItem1.Image = My.Resources.Resources.settings1_16x16
        Me.OptionenToolStripMenuItem1.Name = "OptionenToolStripMenuItem1"
        Me.OptionenToolStripMenuItem1.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.OptionenToolStripMenuItem1.Size = New System.Drawing.Size(270, 34)
        Me.OptionenToolStripMenuItem1.Text = "Optionen"
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem})
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        Me.HilfeToolStripMenuItem.Size = New System.Drawing.Size(64, 29)
        Me.HilfeToolStripMenuItem.Text = "Hilfe"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.Image = My.Resources.Resources.information_16x16
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(177, 34)
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 363)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(855, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 15)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 15)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "add_16x16.gif")
        Me.ImageList1.Images.SetKeyName(1, "delete_16x16.gif")
        Me.ImageList1.Images.SetKeyName(2, "edit_16x16.gif")
        Me.ImageList1.Images.SetKeyName(3, "folder.png")
        Me.ImageList1.Images.SetKeyName(4, "save_16x16.gif")
        Me.ImageList1.Images.SetKeyName(5, "file_16x16.gif")
        Me.ImageList1.Images.SetKeyName(6, "check-in_16x16.gif")
        Me.ImageList1.Images.SetKeyName(7, "ok_16x16.gif")
        Me.ImageList1.Images.SetKeyName(8, "gravimeterdrift_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(9, "messfahrtdrift1_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(10, "messfahrtdrift3_16x16.bmp")
        Me.ImageList1.Images.SetKeyName(11, "document_add.png")
        '
        'diaOpen
        '
        Me.diaOpen.FileName = "OpenFileDialog1"
        '
        'grdFah
        '
        Me.grdFah.AllowUserToAddRows = False
        Me.grdFah.AllowUserToOrderColumns = True
        Me.grdFah.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFah.ColumnHeadersVisible = False
        Me.grdFah.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.grdFah.Location = New System.Drawing.Point(13, 125)
        Me.grdFah.Margin = New System.Windows.Forms.Padding(4)
        Me.grdFah.Name = "grdFah"
        Me.grdFah.RowHeadersVisible = False
        Me.grdFah.RowHeadersWidth = 51
        Me.grdFah.Size = New System.Drawing.Size(300, 104)
        Me.grdFah.TabIndex = 9
        Me.grdFah.Tag = ""
        Me.grdFah.Visible = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "Bezeichnung"
        Me.Column1.MinimumWidth = 6
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 125
        '
        'Column2
        '
        Me.Column2.HeaderText = "Wert"
        Me.Column2.MinimumWidth = 6
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 125
        '
        'pan
        '
        Me.pan.Controls.Add(Me.cmdTest)
        Me.pan.Controls.Add(Me.cmdGmsDrift)
        Me.pan.Controls.Add(Me.cmdFahDrift)
        Me.pan.Controls.Add(Me.cmdMesTest)
        Me.pan.Controls.Add(Me.cmdMesEdit)
        Me.pan.Controls.Add(Me.Label4)
        Me.pan.Controls.Add(Me.Label3)
        Me.pan.Controls.Add(Me.Label2)
        Me.pan.Controls.Add(Me.Label1)
        Me.pan.Controls.Add(Me.cmdAblDel)
        Me.pan.Controls.Add(Me.cmdAblAdd)
        Me.pan.Controls.Add(Me.cmdCheckIn)
        Me.pan.Controls.Add(Me.cmdSave)
        Me.pan.Controls.Add(Me.cmdRead)
        Me.pan.Controls.Add(Me.cmbMes)
        Me.pan.Controls.Add(Me.cmdMesDel)
        Me.pan.Controls.Add(Me.cmdMesAdd)
        Me.pan.Controls.Add(Me.cmdNeu)
        Me.pan.Controls.Add(Me.cmbGms)
        Me.pan.Controls.Add(Me.cmdGmsEdit)
        Me.pan.Controls.Add(Me.cmdGmsDel)
        Me.pan.Controls.Add(Me.cmdGmsAdd)
        Me.pan.Controls.Add(Me.cmbFah)
        Me.pan.Controls.Add(Me.cmdFahEdit)
        Me.pan.Controls.Add(Me.cmdFahDel)
        Me.pan.Controls.Add(Me.cmdFahAdd)
        Me.pan.Dock = System.Windows.Forms.DockStyle.Top
        Me.pan.Location = New System.Drawing.Point(0, 36)
        Me.pan.Name = "pan"
        Me.pan.Size = New System.Drawing.Size(855, 94)
        Me.pan.TabIndex = 13
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(3, 31)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(103, 24)
        Me.cmdTest.TabIndex = 44
        Me.cmdTest.Text = "ich bin hier"
        Me.cmdTest.UseVisualStyleBackColor = True
        Me.cmdTest.Visible = False
        '
        'cmdGmsDrift
        '
        Me.cmdGmsDrift.Enabled = False
        Me.cmdGmsDrift.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdGmsDrift.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdGmsDrift.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGmsDrift.ImageKey = "gravimeterdrift_16x16.bmp"
        Me.cmdGmsDrift.ImageList = Me.ImageList1
        Me.cmdGmsDrift.Location = New System.Drawing.Point(485, 35)
        Me.cmdGmsDrift.Name = "cmdGmsDrift"
        Me.cmdGmsDrift.Size = New System.Drawing.Size(24, 24)
        Me.cmdGmsDrift.TabIndex = 43
        Me.cmdGmsDrift.UseVisualStyleBackColor = True
        '
        'cmdFahDrift
        '
        Me.cmdFahDrift.Enabled = False
        Me.cmdFahDrift.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdFahDrift.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdFahDrift.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFahDrift.ImageKey = "messfahrtdrift3_16x16.bmp"
        Me.cmdFahDrift.ImageList = Me.ImageList1
        Me.cmdFahDrift.Location = New System.Drawing.Point(485, 4)
        Me.cmdFahDrift.Name = "cmdFahDrift"
        Me.cmdFahDrift.Size = New System.Drawing.Size(24, 24)
        Me.cmdFahDrift.TabIndex = 42
        Me.cmdFahDrift.UseVisualStyleBackColor = True
        '
        'cmdMesTest
        '
        Me.cmdMesTest.Enabled = False
        Me.cmdMesTest.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdMesTest.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdMesTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMesTest.ImageKey = "ok_16x16.gif"
        Me.cmdMesTest.ImageList = Me.ImageList1
        Me.cmdMesTest.Location = New System.Drawing.Point(485, 66)
        Me.cmdMesTest.Name = "cmdMesTest"
        Me.cmdMesTest.Size = New System.Drawing.Size(24, 24)
        Me.cmdMesTest.TabIndex = 40
        Me.cmdMesTest.UseVisualStyleBackColor = True
        '
        'cmdMesEdit
        '
        Me.cmdMesEdit.Enabled = False
        Me.cmdMesEdit.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdMesEdit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdMesEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMesEdit.ImageKey = "edit_16x16.gif"
        Me.cmdMesEdit.ImageList = Me.ImageList1
        Me.cmdMesEdit.Location = New System.Drawing.Point(413, 66)
        Me.cmdMesEdit.Name = "cmdMesEdit"
        Me.cmdMesEdit.Size = New System.Drawing.Size(24, 24)
        Me.cmdMesEdit.TabIndex = 39
        Me.cmdMesEdit.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(515, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 20)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Ablesung"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(136, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Messung"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(136, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Gravimeter"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(136, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Messfahrt"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAblDel
        '
        Me.cmdAblDel.Enabled = False
        Me.cmdAblDel.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdAblDel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdAblDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAblDel.ImageKey = "delete_16x16.gif"
        Me.cmdAblDel.ImageList = Me.ImageList1
        Me.cmdAblDel.Location = New System.Drawing.Point(596, 66)
        Me.cmdAblDel.Name = "cmdAblDel"
        Me.cmdAblDel.Size = New System.Drawing.Size(24, 24)
        Me.cmdAblDel.TabIndex = 34
        Me.cmdAblDel.UseVisualStyleBackColor = True
        '
        'cmdAblAdd
        '
        Me.cmdAblAdd.Enabled = False
        Me.cmdAblAdd.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdAblAdd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdAblAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAblAdd.ImageKey = "add_16x16.gif"
        Me.cmdAblAdd.ImageList = Me.ImageList1
        Me.cmdAblAdd.Location = New System.Drawing.Point(572, 65)
        Me.cmdAblAdd.Name = "cmdAblAdd"
        Me.cmdAblAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAblAdd.TabIndex = 33
        Me.cmdAblAdd.UseVisualStyleBackColor = True
        '
        'cmdCheckIn
        '
        Me.cmdCheckIn.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdCheckIn.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdCheckIn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdCheckIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCheckIn.ImageKey = "check-in_16x16.gif"
        Me.cmdCheckIn.ImageList = Me.ImageList1
        Me.cmdCheckIn.Location = New System.Drawing.Point(2, 0)
        Me.cmdCheckIn.Name = "cmdCheckIn"
        Me.cmdCheckIn.Size = New System.Drawing.Size(24, 24)
        Me.cmdCheckIn.TabIndex = 32
        Me.cmdCheckIn.Tag = ""
        Me.cmdCheckIn.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.ImageKey = "save_16x16.gif"
        Me.cmdSave.ImageList = Me.ImageList1
        Me.cmdSave.Location = New System.Drawing.Point(74, 0)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(24, 24)
        Me.cmdSave.TabIndex = 30
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdRead
        '
        Me.cmdRead.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdRead.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdRead.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdRead.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRead.Image = CType(resources.GetObject("cmdRead.Image"), System.Drawing.Image)
        Me.cmdRead.Location = New System.Drawing.Point(50, 0)
        Me.cmdRead.Name = "cmdRead"
        Me.cmdRead.Size = New System.Drawing.Size(24, 24)
        Me.cmdRead.TabIndex = 29
        Me.cmdRead.UseVisualStyleBackColor = True
        '
        'cmbMes
        '
        Me.cmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMes.Enabled = False
        Me.cmbMes.FormattingEnabled = True
        Me.cmbMes.Location = New System.Drawing.Point(252, 66)
        Me.cmbMes.Name = "cmbMes"
        Me.cmbMes.Size = New System.Drawing.Size(161, 33)
        Me.cmbMes.TabIndex = 28
        '
        'cmdMesDel
        '
        Me.cmdMesDel.Enabled = False
        Me.cmdMesDel.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdMesDel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdMesDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMesDel.ImageKey = "delete_16x16.gif"
        Me.cmdMesDel.ImageList = Me.ImageList1
        Me.cmdMesDel.Location = New System.Drawing.Point(461, 65)
        Me.cmdMesDel.Name = "cmdMesDel"
        Me.cmdMesDel.Size = New System.Drawing.Size(24, 24)
        Me.cmdMesDel.TabIndex = 26
        Me.cmdMesDel.UseVisualStyleBackColor = True
        '
        'cmdMesAdd
        '
        Me.cmdMesAdd.Enabled = False
        Me.cmdMesAdd.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdMesAdd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdMesAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMesAdd.ImageKey = "add_16x16.gif"
        Me.cmdMesAdd.ImageList = Me.ImageList1
        Me.cmdMesAdd.Location = New System.Drawing.Point(437, 65)
        Me.cmdMesAdd.Name = "cmdMesAdd"
        Me.cmdMesAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdMesAdd.TabIndex = 25
        Me.cmdMesAdd.UseVisualStyleBackColor = True
        '
        'cmdNeu
        '
        Me.cmdNeu.AccessibleDescription = ""
        Me.cmdNeu.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNeu.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdNeu.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdNeu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNeu.ImageKey = "file_16x16.gif"
        Me.cmdNeu.ImageList = Me.ImageList1
        Me.cmdNeu.Location = New System.Drawing.Point(26, 0)
        Me.cmdNeu.Name = "cmdNeu"
        Me.cmdNeu.Size = New System.Drawing.Size(24, 24)
        Me.cmdNeu.TabIndex = 24
        Me.cmdNeu.UseVisualStyleBackColor = False
        '
        'cmbGms
        '
        Me.cmbGms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGms.Enabled = False
        Me.cmbGms.FormattingEnabled = True
        Me.cmbGms.Location = New System.Drawing.Point(252, 36)
        Me.cmbGms.Name = "cmbGms"
        Me.cmbGms.Size = New System.Drawing.Size(161, 33)
        Me.cmbGms.TabIndex = 23
        '
        'cmdGmsEdit
        '
        Me.cmdGmsEdit.Enabled = False
        Me.cmdGmsEdit.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdGmsEdit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdGmsEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGmsEdit.ImageKey = "edit_16x16.gif"
        Me.cmdGmsEdit.ImageList = Me.ImageList1
        Me.cmdGmsEdit.Location = New System.Drawing.Point(413, 35)
        Me.cmdGmsEdit.Name = "cmdGmsEdit"
        Me.cmdGmsEdit.Size = New System.Drawing.Size(24, 24)
        Me.cmdGmsEdit.TabIndex = 22
        Me.cmdGmsEdit.UseVisualStyleBackColor = True
        '
        'cmdGmsDel
        '
        Me.cmdGmsDel.Enabled = False
        Me.cmdGmsDel.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdGmsDel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdGmsDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGmsDel.ImageKey = "delete_16x16.gif"
        Me.cmdGmsDel.ImageList = Me.ImageList1
        Me.cmdGmsDel.Location = New System.Drawing.Point(461, 35)
        Me.cmdGmsDel.Name = "cmdGmsDel"
        Me.cmdGmsDel.Size = New System.Drawing.Size(24, 24)
        Me.cmdGmsDel.TabIndex = 21
        Me.cmdGmsDel.UseVisualStyleBackColor = True
        '
        'cmdGmsAdd
        '
        Me.cmdGmsAdd.Enabled = False
        Me.cmdGmsAdd.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdGmsAdd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdGmsAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGmsAdd.ImageKey = "add_16x16.gif"
        Me.cmdGmsAdd.ImageList = Me.ImageList1
        Me.cmdGmsAdd.Location = New System.Drawing.Point(437, 35)
        Me.cmdGmsAdd.Name = "cmdGmsAdd"
        Me.cmdGmsAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdGmsAdd.TabIndex = 20
        Me.cmdGmsAdd.UseVisualStyleBackColor = True
        '
        'cmbFah
        '
        Me.cmbFah.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFah.Enabled = False
        Me.cmbFah.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFah.FormattingEnabled = True
        Me.cmbFah.Location = New System.Drawing.Point(252, 6)
        Me.cmbFah.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFah.Name = "cmbFah"
        Me.cmbFah.Size = New System.Drawing.Size(161, 33)
        Me.cmbFah.TabIndex = 19
        '
        'cmdFahEdit
        '
        Me.cmdFahEdit.Enabled = False
        Me.cmdFahEdit.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdFahEdit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdFahEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFahEdit.ImageKey = "edit_16x16.gif"
        Me.cmdFahEdit.ImageList = Me.ImageList1
        Me.cmdFahEdit.Location = New System.Drawing.Point(413, 5)
        Me.cmdFahEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFahEdit.Name = "cmdFahEdit"
        Me.cmdFahEdit.Size = New System.Drawing.Size(24, 24)
        Me.cmdFahEdit.TabIndex = 18
        Me.cmdFahEdit.UseVisualStyleBackColor = True
        '
        'cmdFahDel
        '
        Me.cmdFahDel.Enabled = False
        Me.cmdFahDel.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdFahDel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdFahDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFahDel.ImageKey = "delete_16x16.gif"
        Me.cmdFahDel.ImageList = Me.ImageList1
        Me.cmdFahDel.Location = New System.Drawing.Point(461, 5)
        Me.cmdFahDel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFahDel.Name = "cmdFahDel"
        Me.cmdFahDel.Size = New System.Drawing.Size(24, 24)
        Me.cmdFahDel.TabIndex = 17
        Me.cmdFahDel.UseVisualStyleBackColor = True
        '
        'cmdFahAdd
        '
        Me.cmdFahAdd.Enabled = False
        Me.cmdFahAdd.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdFahAdd.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdFahAdd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.cmdFahAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFahAdd.ImageKey = "add_16x16.gif"
        Me.cmdFahAdd.ImageList = Me.ImageList1
        Me.cmdFahAdd.Location = New System.Drawing.Point(437, 5)
        Me.cmdFahAdd.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFahAdd.Name = "cmdFahAdd"
        Me.cmdFahAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdFahAdd.TabIndex = 16
        Me.cmdFahAdd.UseVisualStyleBackColor = False
        '
        'grdGms
        '
        Me.grdGms.AllowUserToAddRows = False
        Me.grdGms.AllowUserToOrderColumns = True
        Me.grdGms.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdGms.ColumnHeadersVisible = False
        Me.grdGms.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column7, Me.Column8})
        Me.grdGms.Location = New System.Drawing.Point(321, 125)
        Me.grdGms.Margin = New System.Windows.Forms.Padding(4)
        Me.grdGms.Name = "grdGms"
        Me.grdGms.RowHeadersVisible = False
        Me.grdGms.RowHeadersWidth = 51
        Me.grdGms.Size = New System.Drawing.Size(300, 104)
        Me.grdGms.TabIndex = 14
        Me.grdGms.Visible = False
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.MinimumWidth = 6
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 125
        '
        'Column8
        '
        Me.Column8.HeaderText = "Column8"
        Me.Column8.MinimumWidth = 6
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 125
        '
        'grdMes
        '
        Me.grdMes.AllowUserToAddRows = False
        Me.grdMes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMes.ColumnHeadersVisible = False
        Me.grdMes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.Column4})
        Me.grdMes.Location = New System.Drawing.Point(13, 237)
        Me.grdMes.Margin = New System.Windows.Forms.Padding(4)
        Me.grdMes.Name = "grdMes"
        Me.grdMes.RowHeadersVisible = False
        Me.grdMes.RowHeadersWidth = 51
        Me.grdMes.Size = New System.Drawing.Size(300, 104)
        Me.grdMes.TabIndex = 15
        Me.grdMes.Visible = False
        '
        'Column3
        '
        Me.Column3.HeaderText = "Bezeichnung"
        Me.Column3.MinimumWidth = 6
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 125
        '
        'Column4
        '
        Me.Column4.HeaderText = "Wert"
        Me.Column4.MinimumWidth = 6
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 125
        '
        'grdAbl
        '
        Me.grdAbl.AllowUserToAddRows = False
        Me.grdAbl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAbl.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column5, Me.Column6, Me.Column9, Me.Column10, Me.Column11})
        Me.grdAbl.Location = New System.Drawing.Point(321, 237)
        Me.grdAbl.Margin = New System.Windows.Forms.Padding(4)
        Me.grdAbl.Name = "grdAbl"
        Me.grdAbl.RowHeadersVisible = False
        Me.grdAbl.RowHeadersWidth = 51
        Me.grdAbl.Size = New System.Drawing.Size(300, 104)
        Me.grdAbl.TabIndex = 16
        Me.grdAbl.Visible = False
        '
        'Column5
        '
        Me.Column5.HeaderText = "Nr."
        Me.Column5.MinimumWidth = 6
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 125
        '
        'Column6
        '
        Me.Column6.HeaderText = "Uhrzeit"
        Me.Column6.MinimumWidth = 6
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 125
        '
        'Column9
        '
        Me.Column9.HeaderText = "Scheibe"
        Me.Column9.MinimumWidth = 6
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 125
        '
        'Column10
        '
        Me.Column10.HeaderText = "Feedback"
        Me.Column10.MinimumWidth = 6
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 125
        '
        'Column11
        '
        Me.Column11.HeaderText = "Reduziert"
        Me.Column11.MinimumWidth = 6
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 125
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(855, 385)
        Me.Controls.Add(Me.grdAbl)
        Me.Controls.Add(Me.grdMes)
        Me.Controls.Add(Me.grdGms)
        Me.Controls.Add(Me.grdFah)
        Me.Controls.Add(Me.pan)
        Me.Controls.Add(Me.m)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.m
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GalileoED"
        Me.m.ResumeLayout(False)
        Me.m.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.grdFah, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pan.ResumeLayout(False)
        Me.pan.PerformLayout()
        CType(Me.grdGms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdMes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAbl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
