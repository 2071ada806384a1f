Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. 
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        MenuStrip1 = New MenuStrip()
        VerfahrenToolStripMenuItem = New ToolStripMenuItem()
        NeuToolStripMenuItem = New ToolStripMenuItem()
        ÖffnenToolStripMenuItem = New ToolStripMenuItem()
        SpeichernToolStripMenuItem = New ToolStripMenuItem()
        SpeichernUnterToolStripMenuItem = New ToolStripMenuItem()
        LöschenToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator4 = New ToolStripSeparator()
        BeendenToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator9 = New ToolStripSeparator()
        mVerfahren0 = New ToolStripMenuItem()
        mVerfahren1 = New ToolStripMenuItem()
        mVerfahren2 = New ToolStripMenuItem()
        mVerfahren3 = New ToolStripMenuItem()
        mVerfahren4 = New ToolStripMenuItem()
        mVerfahren5 = New ToolStripMenuItem()
        mVerfahren6 = New ToolStripMenuItem()
        mVerfahren7 = New ToolStripMenuItem()
        mVerfahren8 = New ToolStripMenuItem()
        mVerfahren9 = New ToolStripMenuItem()
        DateiToolStripMenuItem = New ToolStripMenuItem()
        MessdatendateiToolStripMenuItem = New ToolStripMenuItem()
        PunktdatendateiToolStripMenuItem = New ToolStripMenuItem()
        GerätedatendateiToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator5 = New ToolStripSeparator()
        PunktlisteToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator6 = New ToolStripSeparator()
        BerechnungsprotokollToolStripMenuItem = New ToolStripMenuItem()
        ÜbernahmedateiNachweisToolStripMenuItem = New ToolStripMenuItem()
        ZeichendateiToolStripMenuItem = New ToolStripMenuItem()
        MessfahrtdriftToolStripMenuItem = New ToolStripMenuItem()
        RechennetzbildToolStripMenuItem = New ToolStripMenuItem()
        BearbeitenToolStripMenuItem = New ToolStripMenuItem()
        PunktlisteErstellenToolStripMenuItem = New ToolStripMenuItem()
        AuswertungToolStripMenuItem = New ToolStripMenuItem()
        DatentestToolStripMenuItem = New ToolStripMenuItem()
        VerfahrensgrafikToolStripMenuItem = New ToolStripMenuItem()
        ExtrasToolStripMenuItem = New ToolStripMenuItem()
        mExtrasOptionen = New ToolStripMenuItem()
        TagesgezeitenToolStripMenuItem = New ToolStripMenuItem()
        HilfeToolStripMenuItem = New ToolStripMenuItem()
        InfoToolStripMenuItem = New ToolStripMenuItem()
        GalileoImWebToolStripMenuItem = New ToolStripMenuItem()
        AufNeueVersionPrüfenToolStripMenuItem = New ToolStripMenuItem()
        sta = New StatusStrip()
        staLabel1 = New ToolStripStatusLabel()
        ToolStrip1 = New ToolStrip()
        ToolStripButton1 = New ToolStripButton()
        ToolStripButton2 = New ToolStripButton()
        ToolStripButton3 = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        ToolStripButton4 = New ToolStripButton()
        ToolStripButton5 = New ToolStripButton()
        ToolStripButton6 = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        ToolStripSeparator3 = New ToolStripSeparator()
        Dateninhalt = New ToolStripButton()
        Datentest = New ToolStripButton()
        Verfahrensgrafik = New ToolStripButton()
        Anschlusspunkte = New ToolStripButton()
        Ablesungen = New ToolStripButton()
        ToolStripButton10 = New ToolStripButton()
        ToolStripButton11 = New ToolStripButton()
        ToolStripButton12 = New ToolStripButton()
        Rechennetzbild = New ToolStripButton()
        Label1 = New Label()
        txtArbeitsnummer = New TextBox()
        Label2 = New Label()
        lblOrdnung = New Label()
        lblSST = New Label()
        lblHST = New Label()
        lblStufe = New Label()
        txtArbeitsname = New TextBox()
        txtOrdnung = New TextBox()
        txtSST = New TextBox()
        txtHST = New TextBox()
        txtStufe = New TextBox()
        txtMessdatendatei = New TextBox()
        txtPunktdatendatei = New TextBox()
        txtGeraetedatendatei = New TextBox()
        txtErgebnisdatei = New TextBox()
        txtNachweisdatei = New TextBox()
        Label7 = New Label()
        Label8 = New Label()
        Label9 = New Label()
        Label10 = New Label()
        chkNachweisdatei = New CheckBox()
        cmdBrowseMessdatendatei = New Button()
        cmdBrowsePunktdatendatei = New Button()
        cmdBrowseGeraetedatendatei = New Button()
        cmdBrowseErgebnisdatei = New Button()
        cmdBrowseNachweisdatei = New Button()
        GroupBox1 = New GroupBox()
        Label18 = New Label()
        Label16 = New Label()
        Label15 = New Label()
        Label14 = New Label()
        Label13 = New Label()
        Label12 = New Label()
        chkKorrMassstab = New CheckBox()
        chkKorrDrift = New CheckBox()
        Label11 = New Label()
        txtmfvdA = New TextBox()
        optAusgleichungFrei = New RadioButton()
        optAusgleichungFest = New RadioButton()
        chkAusgleichung = New CheckBox()
        chkKorrGezeiten = New CheckBox()
        chkKorrLuftdruck = New CheckBox()
        chkKorrHoehe = New CheckBox()
        chkKorrFeedback = New CheckBox()
        diaOpen = New OpenFileDialog()
        diaSave = New SaveFileDialog()
        chkGrafikdatei = New CheckBox()
        txtGrafikdatei1 = New TextBox()
        cmdBrowseGrafikdatei1 = New Button()
        txtGrafikdatei2 = New TextBox()
        cmdBrowseGrafikdatei2 = New Button()
        cmdDateienEinlesen = New Button()
        MenuStrip1.SuspendLayout()
        sta.SuspendLayout()
        ToolStrip1.SuspendLayout()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        '
        'MenuStrip1
        '
        MenuStrip1.ImageScalingSize = New Size(20, 20)
        MenuStrip1.Items.AddRange(New ToolStripItem() {VerfahrenToolStripMenuItem, DateiToolStripMenuItem, BearbeitenToolStripMenuItem, ExtrasToolStripMenuItem, HilfeToolStripMenuItem})
        MenuStrip1.Location = New Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Padding = New Padding(4, 2, 0, 2)
        MenuStrip1.Size = New Size(598, 24)
        MenuStrip1.TabIndex = 0
        MenuStrip1.Text = "MenuStrip1"
        '
        'VerfahrenToolStripMenuItem
        '
        VerfahrenToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {NeuToolStripMenuItem, ÖffnenToolStripMenuItem, SpeichernToolStripMenuItem, SpeichernUnterToolStripMenuItem, LöschenToolStripMenuItem, ToolStripSeparator4, BeendenToolStripMenuItem, ToolStripSeparator9, mVerfahren0, mVerfahren1, mVerfahren2, mVerfahren3, mVerfahren4, mVerfahren5, mVerfahren6, mVerfahren7, mVerfahren8, mVerfahren9})
        VerfahrenToolStripMenuItem.Name = "VerfahrenToolStripMenuItem"
        VerfahrenToolStripMenuItem.Size = New Size(69, 20)
        VerfahrenToolStripMenuItem.Text = "Verfahren"
        '
        'NeuToolStripMenuItem
        '
        NeuToolStripMenuItem.Image = CType(resources.GetObject("NeuToolStripMenuItem.Image"), Image)
        NeuToolStripMenuItem.Name = "NeuToolStripMenuItem"
        NeuToolStripMenuItem.Size = New Size(180, 22)
        NeuToolStripMenuItem.Text = "Neu"
        '
        'ÖffnenToolStripMenuItem
        '
        ÖffnenToolStripMenuItem.Image = CType(resources.GetObject("ÖffnenToolStripMenuItem.Image"), Image)
        ÖffnenToolStripMenuItem.Name = "ÖffnenToolStripMenuItem"
        ÖffnenToolStripMenuItem.Size = New Size(180, 22)
        ÖffnenToolStripMenuItem.Text = "Öffnen"
        '
        'SpeichernToolStripMenuItem
        '
        SpeichernToolStripMenuItem.Image = CType(resources.GetObject("SpeichernToolStripMenuItem.Image"), Image)
        SpeichernToolStripMenuItem.Name = "SpeichernToolStripMenuItem"
        SpeichernToolStripMenuItem.Size = New Size(180, 22)
        SpeichernToolStripMenuItem.Text = "Speichern"
        '
        'SpeichernUnterToolStripMenuItem
        '
        SpeichernUnterToolStripMenuItem.Image = CType(resources.GetObject("SpeichernUnterToolStripMenuItem.Image"), Image)
        SpeichernUnterToolStripMenuItem.Name = "SpeichernUnterToolStripMenuItem"
        SpeichernUnterToolStripMenuItem.Size = New Size(180, 22)
        SpeichernUnterToolStripMenuItem.Text = "Speichern unter"
        '
        'LöschenToolStripMenuItem
        '
        LöschenToolStripMenuItem.Image = CType(resources.GetObject("LöschenToolStripMenuItem.Image"), Image)
        LöschenToolStripMenuItem.Name = "LöschenToolStripMenuItem"
        LöschenToolStripMenuItem.Size = New Size(180, 22)
        LöschenToolStripMenuItem.Text = "Löschen"
        LöschenToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator4
        '
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New Size(177, 6)
        '
        'BeendenToolStripMenuItem
        '
        BeendenToolStripMenuItem.Image = CType(resources.GetObject("BeendenToolStripMenuItem.Image"), Image)
        BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        BeendenToolStripMenuItem.Size = New Size(180, 22)
        BeendenToolStripMenuItem.Text = "Programm beenden"
        '
        'ToolStripSeparator9
        '
        ToolStripSeparator9.Name = "ToolStripSeparator9"
        ToolStripSeparator9.Size = New Size(177, 6)
        '
        'mVerfahren0
        '
        mVerfahren0.BackColor = SystemColors.Control
        mVerfahren0.Image = CType(resources.GetObject("mVerfahren0.Image"), Image)
        mVerfahren0.Name = "mVerfahren0"
        mVerfahren0.Size = New Size(180, 22)
        mVerfahren0.Text = "0"
        mVerfahren0.Visible = False
        '
        'mVerfahren1
        '
        mVerfahren1.Image = CType(resources.GetObject("mVerfahren1.Image"), Image)
        mVerfahren1.Name = "mVerfahren1"
        mVerfahren1.Size = New Size(180, 22)
        mVerfahren1.Text = "1"
        mVerfahren1.Visible = False
        '
        'mVerfahren2
        '
        mVerfahren2.Image = CType(resources.GetObject("mVerfahren2.Image"), Image)
        mVerfahren2.Name = "mVerfahren2"
        mVerfahren2.Size = New Size(180, 22)
        mVerfahren2.Text = "2"
        mVerfahren2.Visible = False
        '
        'mVerfahren3
        '
        mVerfahren3.Image = CType(resources.GetObject("mVerfahren3.Image"), Image)
        mVerfahren3.Name = "mVerfahren3"
        mVerfahren3.Size = New Size(180, 22)
        mVerfahren3.Text = "3"
        mVerfahren3.Visible = False
        '
        'mVerfahren4
        '
        mVerfahren4.Image = CType(resources.GetObject("mVerfahren4.Image"), Image)
        mVerfahren4.Name = "mVerfahren4"
        mVerfahren4.Size = New Size(180, 22)
        mVerfahren4.Text = "4"
        mVerfahren4.Visible = False
        '
        'mVerfahren5
        '
        mVerfahren5.Image = CType(resources.GetObject("mVerfahren5.Image"), Image)
        mVerfahren5.Name = "mVerfahren5"
        mVerfahren5.Size = New Size(180, 22)
        mVerfahren5.Text = "5"
        mVerfahren5.Visible = False
        '
        'mVerfahren6
        '
        mVerfahren6.Image = CType(resources.GetObject("mVerfahren6.Image"), Image)
        mVerfahren6.Name = "mVerfahren6"
        mVerfahren6.Size = New Size(180, 22)
        mVerfahren6.Text = "6"
        mVerfahren6.Visible = False
        '
        'mVerfahren7
        '
        mVerfahren7.Image = CType(resources.GetObject("mVerfahren7.Image"), Image)
        mVerfahren7.Name = "mVerfahren7"
        mVerfahren7.Size = New Size(180, 22)
        mVerfahren7.Text = "7"
        mVerfahren7.Visible = False
        '
        'mVerfahren8
        '
        mVerfahren8.Image = CType(resources.GetObject("mVerfahren8.Image"), Image)
        mVerfahren8.Name = "mVerfahren8"
        mVerfahren8.Size = New Size(180, 22)
        mVerfahren8.Text = "8"
        mVerfahren8.Visible = False
        '
        'mVerfahren9
        '
        mVerfahren9.Image = CType(resources.GetObject("mVerfahren9.Image"), Image)
        mVerfahren9.Name = "mVerfahren9"
        mVerfahren9.Size = New Size(180, 22)
        mVerfahren9.Text = "9"
        mVerfahren9.Visible = False
        '
        'DateiToolStripMenuItem
        '
        DateiToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {MessdatendateiToolStripMenuItem, PunktdatendateiToolStripMenuItem, GerätedatendateiToolStripMenuItem, ToolStripSeparator5, PunktlisteToolStripMenuItem, ToolStripSeparator6, BerechnungsprotokollToolStripMenuItem, ÜbernahmedateiNachweisToolStripMenuItem, ZeichendateiToolStripMenuItem, MessfahrtdriftToolStripMenuItem, RechennetzbildToolStripMenuItem})
        DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        DateiToolStripMenuItem.Size = New Size(46, 20)
        DateiToolStripMenuItem.Text = "Datei"
        '
        'MessdatendateiToolStripMenuItem
        '
        MessdatendateiToolStripMenuItem.Image = CType(resources.GetObject("MessdatendateiToolStripMenuItem.Image"), Image)
        MessdatendateiToolStripMenuItem.Name = "MessdatendateiToolStripMenuItem"
        MessdatendateiToolStripMenuItem.Size = New Size(224, 22)
        MessdatendateiToolStripMenuItem.Text = "Messdatendatei"
        '
        'PunktdatendateiToolStripMenuItem
        '
        PunktdatendateiToolStripMenuItem.Image = CType(resources.GetObject("PunktdatendateiToolStripMenuItem.Image"), Image)
        PunktdatendateiToolStripMenuItem.Name = "PunktdatendateiToolStripMenuItem"
        PunktdatendateiToolStripMenuItem.Size = New Size(224, 22)
        PunktdatendateiToolStripMenuItem.Text = "Punktdatendatei"
        '
        'GerätedatendateiToolStripMenuItem
        '
        GerätedatendateiToolStripMenuItem.Image = CType(resources.GetObject("GerätedatendateiToolStripMenuItem.Image"), Image)
        GerätedatendateiToolStripMenuItem.Name = "GerätedatendateiToolStripMenuItem"
        GerätedatendateiToolStripMenuItem.Size = New Size(224, 22)
        GerätedatendateiToolStripMenuItem.Text = "Gerätedatendatei"
        '
        'ToolStripSeparator5
        '
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New Size(221, 6)
        '
        'PunktlisteToolStripMenuItem
        '
        PunktlisteToolStripMenuItem.Image = CType(resources.GetObject("PunktlisteToolStripMenuItem.Image"), Image)
        PunktlisteToolStripMenuItem.Name = "PunktlisteToolStripMenuItem"
        PunktlisteToolStripMenuItem.Size = New Size(224, 22)
        PunktlisteToolStripMenuItem.Text = "Punktliste"
        '
        'ToolStripSeparator6
        '
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        ToolStripSeparator6.Size = New Size(221, 6)
        '
        'BerechnungsprotokollToolStripMenuItem
        '
        BerechnungsprotokollToolStripMenuItem.Image = CType(resources.GetObject("BerechnungsprotokollToolStripMenuItem.Image"), Image)
        BerechnungsprotokollToolStripMenuItem.Name = "BerechnungsprotokollToolStripMenuItem"
        BerechnungsprotokollToolStripMenuItem.Size = New Size(224, 22)
        BerechnungsprotokollToolStripMenuItem.Text = "Berechnungsprotokoll"
        '
        'ÜbernahmedateiNachweisToolStripMenuItem
        '
        ÜbernahmedateiNachweisToolStripMenuItem.Image = CType(resources.GetObject("ÜbernahmedateiNachweisToolStripMenuItem.Image"), Image)
        ÜbernahmedateiNachweisToolStripMenuItem.Name = "ÜbernahmedateiNachweisToolStripMenuItem"
        ÜbernahmedateiNachweisToolStripMenuItem.Size = New Size(224, 22)
        ÜbernahmedateiNachweisToolStripMenuItem.Text = "Übernahmedatei (Nachweis)"
        '
        'ZeichendateiToolStripMenuItem
        '
        ZeichendateiToolStripMenuItem.Image = CType(resources.GetObject("ZeichendateiToolStripMenuItem.Image"), Image)
        ZeichendateiToolStripMenuItem.Name = "ZeichendateiToolStripMenuItem"
        ZeichendateiToolStripMenuItem.Size = New Size(224, 22)
        ZeichendateiToolStripMenuItem.Text = "Grafikdatei (QuantumGis)"
        ZeichendateiToolStripMenuItem.Visible = False
        '
        'MessfahrtdriftToolStripMenuItem
        '
        MessfahrtdriftToolStripMenuItem.Image = CType(resources.GetObject("MessfahrtdriftToolStripMenuItem.Image"), Image)
        MessfahrtdriftToolStripMenuItem.Name = "MessfahrtdriftToolStripMenuItem"
        MessfahrtdriftToolStripMenuItem.Size = New Size(224, 22)
        MessfahrtdriftToolStripMenuItem.Text = "Messfahrtdrift"
        '
        'RechennetzbildToolStripMenuItem
        '
        RechennetzbildToolStripMenuItem.Image = CType(resources.GetObject("RechennetzbildToolStripMenuItem.Image"), Image)
        RechennetzbildToolStripMenuItem.Name = "RechennetzbildToolStripMenuItem"
        RechennetzbildToolStripMenuItem.Size = New Size(224, 22)
        RechennetzbildToolStripMenuItem.Text = "Rechennetzbild"
        '
        'BearbeitenToolStripMenuItem
        '
        BearbeitenToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {PunktlisteErstellenToolStripMenuItem, AuswertungToolStripMenuItem, DatentestToolStripMenuItem, VerfahrensgrafikToolStripMenuItem})
        BearbeitenToolStripMenuItem.Name = "BearbeitenToolStripMenuItem"
        BearbeitenToolStripMenuItem.Size = New Size(75, 20)
        BearbeitenToolStripMenuItem.Text = "Bearbeiten"
        '
        'PunktlisteErstellenToolStripMenuItem
        '
        PunktlisteErstellenToolStripMenuItem.Image = My.Resources.Resources.file_16x16
        PunktlisteErstellenToolStripMenuItem.Name = "PunktlisteErstellenToolStripMenuItem"
        PunktlisteErstellenToolStripMenuItem.Size = New Size(193, 22)
        PunktlisteErstellenToolStripMenuItem.Text = "Punktliste erstellen"
        '
        'AuswertungToolStripMenuItem
        '
        AuswertungToolStripMenuItem.Image = CType(resources.GetObject("AuswertungToolStripMenuItem.Image"), Image)
        AuswertungToolStripMenuItem.Name = "AuswertungToolStripMenuItem"
        AuswertungToolStripMenuItem.ShortcutKeys = Keys.F5
        AuswertungToolStripMenuItem.Size = New Size(193, 22)
        AuswertungToolStripMenuItem.Text = "Auswertung"
        '
        'DatentestToolStripMenuItem
        '
        DatentestToolStripMenuItem.Name = "DatentestToolStripMenuItem"
        DatentestToolStripMenuItem.Size = New Size(193, 22)
        DatentestToolStripMenuItem.Text = "Datentest durchführen"
        '
        'VerfahrensgrafikToolStripMenuItem
        '
        VerfahrensgrafikToolStripMenuItem.Name = "VerfahrensgrafikToolStripMenuItem"
        VerfahrensgrafikToolStripMenuItem.Size = New Size(193, 22)
        VerfahrensgrafikToolStripMenuItem.Text = "Verfahrensgrafik"
        '
        'ExtrasToolStripMenuItem
        '
        ExtrasToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {mExtrasOptionen, TagesgezeitenToolStripMenuItem})
        ExtrasToolStripMenuItem.Name = "ExtrasToolStripMenuItem"
        ExtrasToolStripMenuItem.Size = New Size(49, 20)
        ExtrasToolStripMenuItem.Text = "Extras"
        '
        'mExtrasOptionen
        '
        mExtrasOptionen.Image = CType(resources.GetObject("mExtrasOptionen.Image"), Image)
        mExtrasOptionen.Name = "mExtrasOptionen"
        mExtrasOptionen.ShortcutKeys = Keys.F2
        mExtrasOptionen.Size = New Size(184, 26)
        mExtrasOptionen.Text = "Optionen"
        '
        'TagesgezeitenToolStripMenuItem
        '
        TagesgezeitenToolStripMenuItem.Image = CType(resources.GetObject("TagesgezeitenToolStripMenuItem.Image"), Image)
        TagesgezeitenToolStripMenuItem.Name = "TagesgezeitenToolStripMenuItem"
        TagesgezeitenToolStripMenuItem.Size = New Size(184, 26)
        TagesgezeitenToolStripMenuItem.Text = "Tagesgezeiten"
        TagesgezeitenToolStripMenuItem.Visible = False
        '
        'HilfeToolStripMenuItem
        '
        HilfeToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {InfoToolStripMenuItem, GalileoImWebToolStripMenuItem, AufNeueVersionPrüfenToolStripMenuItem})
        HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        HilfeToolStripMenuItem.Size = New Size(44, 20)
        HilfeToolStripMenuItem.Text = "Hilfe"
        '
        'InfoToolStripMenuItem
        '
        InfoToolStripMenuItem.Image = CType(resources.GetObject("InfoToolStripMenuItem.Image"), Image)
        InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        InfoToolStripMenuItem.ShortcutKeys = Keys.F1
        InfoToolStripMenuItem.Size = New Size(201, 22)
        InfoToolStripMenuItem.Text = "Info"
        '
        'GalileoImWebToolStripMenuItem
        '
        GalileoImWebToolStripMenuItem.Image = CType(resources.GetObject("GalileoImWebToolStripMenuItem.Image"), Image)
        GalileoImWebToolStripMenuItem.Name = "GalileoImWebToolStripMenuItem"
        GalileoImWebToolStripMenuItem.Size = New Size(201, 22)
        GalileoImWebToolStripMenuItem.Text = "Galileo im Web"
        '
        'AufNeueVersionPrüfenToolStripMenuItem
        '
        AufNeueVersionPrüfenToolStripMenuItem.Image = CType(resources.GetObject("AufNeueVersionPrüfenToolStripMenuItem.Image"), Image)
        AufNeueVersionPrüfenToolStripMenuItem.Name = "AufNeueVersionPrüfenToolStripMenuItem"
        AufNeueVersionPrüfenToolStripMenuItem.Size = New Size(201, 22)
        AufNeueVersionPrüfenToolStripMenuItem.Text = "Auf neue Version prüfen"
        '
        'sta
        '
        sta.ImageScalingSize = New Size(20, 20)
        sta.Items.AddRange(New ToolStripItem() {staLabel1})
        sta.Location = New Point(0, 667)
        sta.Name = "sta"
        sta.Size = New Size(598, 22)
        sta.TabIndex = 1
        sta.Text = "bereit"
        '
        'staLabel1
        '
        staLabel1.Name = "staLabel1"
        staLabel1.Size = New Size(37, 17)
        staLabel1.Text = "Bereit"
        '
        'ToolStrip1
        '
        ToolStrip1.ImageScalingSize = New Size(20, 20)
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolStripButton1, ToolStripButton2, ToolStripButton3, ToolStripSeparator1, ToolStripButton4, ToolStripButton5, ToolStripButton6, ToolStripSeparator2, ToolStripSeparator3, Dateninhalt, Datentest, Verfahrensgrafik, Anschlusspunkte, Ablesungen, ToolStripButton10, ToolStripButton11, ToolStripButton12, Rechennetzbild})
        ToolStrip1.Location = New Point(0, 24)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Padding = New Padding(0, 0, 2, 0)
        ToolStrip1.Size = New Size(598, 27)
        ToolStrip1.TabIndex = 2
        ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        ToolStripButton1.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), Image)
        ToolStripButton1.ImageTransparentColor = Color.Magenta
        ToolStripButton1.Name = "ToolStripButton1"
        ToolStripButton1.Size = New Size(24, 24)
        ToolStripButton1.Text = "ToolStripButton1"
        ToolStripButton1.ToolTipText = "Neues Verfahren"
        '
        'ToolStripButton2
        '
        ToolStripButton2.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), Image)
        ToolStripButton2.ImageTransparentColor = Color.Magenta
        ToolStripButton2.Name = "ToolStripButton2"
        ToolStripButton2.Size = New Size(24, 24)
        ToolStripButton2.Text = "ToolStripButton2"
        ToolStripButton2.ToolTipText = "Verfahren öffnen"
        '
        'ToolStripButton3
        '
        ToolStripButton3.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), Image)
        ToolStripButton3.ImageTransparentColor = Color.Magenta
        ToolStripButton3.Name = "ToolStripButton3"
        ToolStripButton3.Size = New Size(24, 24)
        ToolStripButton3.Text = "ToolStripButton3"
        ToolStripButton3.ToolTipText = "Verfahren speichern"
        '
        'ToolStripSeparator1
        '
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 27)
        '
        'ToolStripButton4
        '
        ToolStripButton4.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), Image)
        ToolStripButton4.ImageTransparentColor = Color.Magenta
        ToolStripButton4.Name = "ToolStripButton4"
        ToolStripButton4.Size = New Size(24, 24)
        ToolStripButton4.Text = "ToolStripButton4"
        ToolStripButton4.ToolTipText = "Messdatendatei öffnen"
        '
        'ToolStripButton5
        '
        ToolStripButton5.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), Image)
        ToolStripButton5.ImageTransparentColor = Color.Magenta
        ToolStripButton5.Name = "ToolStripButton5"
        ToolStripButton5.Size = New Size(24, 24)
        ToolStripButton5.Text = "ToolStripButton5"
        ToolStripButton5.ToolTipText = "Punktdatendatei öffnen"
        '
        'ToolStripButton6
        '
        ToolStripButton6.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), Image)
        ToolStripButton6.ImageTransparentColor = Color.Magenta
        ToolStripButton6.Name = "ToolStripButton6"
        ToolStripButton6.Size = New Size(24, 24)
        ToolStripButton6.Text = "ToolStripButton6"
        ToolStripButton6.ToolTipText = "Gerätedatendatei öffnen"
        '
        'ToolStripSeparator2
        '
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 27)
        '
        'ToolStripSeparator3
        '
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(6, 27)
        '
        'Dateninhalt
        '
        Dateninhalt.DisplayStyle = ToolStripItemDisplayStyle.Image
        Dateninhalt.Image = My.Resources.Resources.file_16x16_gelb_p
        Dateninhalt.ImageTransparentColor = Color.Magenta
        Dateninhalt.Name = "Dateninhalt"
        Dateninhalt.Size = New Size(24, 24)
        Dateninhalt.Text = "ToolStripButton7"
        Dateninhalt.ToolTipText = "Dateninhalt auflisten"
        '
        'Datentest
        '
        Datentest.DisplayStyle = ToolStripItemDisplayStyle.Image
        Datentest.Image = My.Resources.Resources.file_16x16_gelb_t
        Datentest.ImageTransparentColor = Color.Magenta
        Datentest.Name = "Datentest"
        Datentest.Size = New Size(24, 24)
        Datentest.Text = "ToolStripButton7"
        Datentest.ToolTipText = "Datentest"
        '
        'Verfahrensgrafik
        '
        Verfahrensgrafik.DisplayStyle = ToolStripItemDisplayStyle.Image
        Verfahrensgrafik.Image = My.Resources.Resources.Netz_Blau1
        Verfahrensgrafik.ImageTransparentColor = Color.Magenta
        Verfahrensgrafik.Name = "Verfahrensgrafik"
        Verfahrensgrafik.Size = New Size(24, 24)
        Verfahrensgrafik.Text = "ToolStripButton7"
        Verfahrensgrafik.ToolTipText = "Verfahrensgrafik"
        '
        'Anschlusspunkte
        '
        Anschlusspunkte.DisplayStyle = ToolStripItemDisplayStyle.Image
        Anschlusspunkte.Image = My.Resources.Resources.AP_ICON
        Anschlusspunkte.ImageTransparentColor = Color.Magenta
        Anschlusspunkte.Name = "Anschlusspunkte"
        Anschlusspunkte.Size = New Size(24, 24)
        Anschlusspunkte.Text = "Anschlusspunkte"
        '
        'Ablesungen
        '
        Ablesungen.DisplayStyle = ToolStripItemDisplayStyle.Image
        Ablesungen.Image = My.Resources.Resources.Ablesung
        Ablesungen.ImageTransparentColor = Color.Magenta
        Ablesungen.Name = "Ablesungen"
        Ablesungen.Size = New Size(24, 24)
        Ablesungen.Text = "Ablesungen"
        '
        'ToolStripButton10
        '
        ToolStripButton10.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), Image)
        ToolStripButton10.ImageTransparentColor = Color.Magenta
        ToolStripButton10.Name = "ToolStripButton10"
        ToolStripButton10.Size = New Size(24, 24)
        ToolStripButton10.Text = "ToolStripButton10"
        ToolStripButton10.ToolTipText = "Auswertung starten"
        '
        'ToolStripButton11
        '
        ToolStripButton11.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), Image)
        ToolStripButton11.ImageTransparentColor = Color.Magenta
        ToolStripButton11.Name = "ToolStripButton11"
        ToolStripButton11.Size = New Size(24, 24)
        ToolStripButton11.Text = "ToolStripButton11"
        ToolStripButton11.ToolTipText = "Ergebnisprotokoll öffnen"
        '
        'ToolStripButton12
        '
        ToolStripButton12.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), Image)
        ToolStripButton12.ImageTransparentColor = Color.Magenta
        ToolStripButton12.Name = "ToolStripButton12"
        ToolStripButton12.Size = New Size(24, 24)
        ToolStripButton12.Text = "ToolStripButton12"
        ToolStripButton12.ToolTipText = "Messfahrtdrift"
        '
        'Rechennetzbild
        '
        Rechennetzbild.DisplayStyle = ToolStripItemDisplayStyle.Image
        Rechennetzbild.Image = CType(resources.GetObject("Rechennetzbild.Image"), Image)
        Rechennetzbild.ImageTransparentColor = Color.Magenta
        Rechennetzbild.Name = "Rechennetzbild"
        Rechennetzbild.Size = New Size(24, 24)
        Rechennetzbild.Text = "ToolStripButton13"
        Rechennetzbild.ToolTipText = "Rechennetzbild"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(4, 57)
        Label1.Name = "Label1"
        Label1.Size = New Size(96, 15)
        Label1.TabIndex = 3
        Label1.Text = "Arbeitsnummer"
        '
        'txtArbeitsnummer
        '
        txtArbeitsnummer.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtArbeitsnummer.Location = New Point(8, 73)
        txtArbeitsnummer.Name = "txtArbeitsnummer"
        txtArbeitsnummer.Size = New Size(86, 23)
        txtArbeitsnummer.TabIndex = 4
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.Location = New Point(99, 57)
        Label2.Name = "Label2"
        Label2.Size = New Size(80, 15)
        Label2.TabIndex = 5
        Label2.Text = "Arbeitsname"
        '
        'lblOrdnung
        '
        lblOrdnung.AutoSize = True
        lblOrdnung.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblOrdnung.Location = New Point(418, 57)
        lblOrdnung.Name = "lblOrdnung"
        lblOrdnung.Size = New Size(31, 15)
        lblOrdnung.TabIndex = 6
        lblOrdnung.Text = "Ord."
        '
        'lblSST
        '
        lblSST.AutoSize = True
        lblSST.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblSST.Location = New Point(461, 57)
        lblSST.Name = "lblSST"
        lblSST.Size = New Size(30, 15)
        lblSST.TabIndex = 7
        lblSST.Text = "SST"
        '
        'lblHST
        '
        lblHST.AutoSize = True
        lblHST.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblHST.Location = New Point(506, 57)
        lblHST.Name = "lblHST"
        lblHST.Size = New Size(30, 15)
        lblHST.TabIndex = 8
        lblHST.Text = "HST"
        '
        'lblStufe
        '
        lblStufe.AutoSize = True
        lblStufe.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblStufe.Location = New Point(545, 57)
        lblStufe.Name = "lblStufe"
        lblStufe.Size = New Size(48, 15)
        lblStufe.TabIndex = 9
        lblStufe.Text = "G.Stufe"
        '
        'txtArbeitsname
        '
        txtArbeitsname.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtArbeitsname.Location = New Point(102, 73)
        txtArbeitsname.Name = "txtArbeitsname"
        txtArbeitsname.Size = New Size(313, 23)
        txtArbeitsname.TabIndex = 10
        '
        'txtOrdnung
        '
        txtOrdnung.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtOrdnung.Location = New Point(421, 73)
        txtOrdnung.Name = "txtOrdnung"
        txtOrdnung.Size = New Size(36, 23)
        txtOrdnung.TabIndex = 11
        '
        'txtSST
        '
        txtSST.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtSST.Location = New Point(464, 73)
        txtSST.Name = "txtSST"
        txtSST.Size = New Size(36, 23)
        txtSST.TabIndex = 12
        '
        'txtHST
        '
        txtHST.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtHST.Location = New Point(506, 73)
        txtHST.Name = "txtHST"
        txtHST.Size = New Size(36, 23)
        txtHST.TabIndex = 13
        '
        'txtStufe
        '
        txtStufe.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtStufe.Location = New Point(548, 73)
        txtStufe.Name = "txtStufe"
        txtStufe.Size = New Size(44, 23)
        txtStufe.TabIndex = 14
        '
        'txtMessdatendatei
        '
        txtMessdatendatei.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtMessdatendatei.Location = New Point(8, 123)
        txtMessdatendatei.Name = "txtMessdatendatei"
        txtMessdatendatei.Size = New Size(557, 23)
        txtMessdatendatei.TabIndex = 15
        '
        'txtPunktdatendatei
        '
        txtPunktdatendatei.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtPunktdatendatei.Location = New Point(8, 165)
        txtPunktdatendatei.Name = "txtPunktdatendatei"
        txtPunktdatendatei.Size = New Size(557, 23)
        txtPunktdatendatei.TabIndex = 16
        '
        'txtGeraetedatendatei
        '
        txtGeraetedatendatei.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtGeraetedatendatei.Location = New Point(8, 207)
        txtGeraetedatendatei.Name = "txtGeraetedatendatei"
        txtGeraetedatendatei.Size = New Size(557, 23)
        txtGeraetedatendatei.TabIndex = 17
        '
        'txtErgebnisdatei
        '
        txtErgebnisdatei.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtErgebnisdatei.Location = New Point(8, 307)
        txtErgebnisdatei.Name = "txtErgebnisdatei"
        txtErgebnisdatei.Size = New Size(557, 23)
        txtErgebnisdatei.TabIndex = 18
        '
        'txtNachweisdatei
        '
        txtNachweisdatei.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtNachweisdatei.Location = New Point(8, 358)
        txtNachweisdatei.Name = "txtNachweisdatei"
        txtNachweisdatei.Size = New Size(557, 23)
        txtNachweisdatei.TabIndex = 19
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.Location = New Point(4, 107)
        Label7.Name = "Label7"
        Label7.Size = New Size(98, 15)
        Label7.TabIndex = 20
        Label7.Text = "Messdatendatei"
        '
        'Label8
        '
        Label8.AutoSize = True
        Label8.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label8.Location = New Point(4, 149)
        Label8.Name = "Label8"
        Label8.Size = New Size(100, 15)
        Label8.TabIndex = 21
        Label8.Text = "Punktdatendatei"
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label9.Location = New Point(4, 191)
        Label9.Name = "Label9"
        Label9.Size = New Size(105, 15)
        Label9.TabIndex = 22
        Label9.Text = "Gerätedatendatei"
        '
        'Label10
        '
        Label10.AutoSize = True
        Label10.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label10.Location = New Point(4, 291)
        Label10.Name = "Label10"
        Label10.Size = New Size(222, 15)
        Label10.TabIndex = 23
        Label10.Text = "Ergebnisdatei (Berechnungsprotokoll)"
        '
        'chkNachweisdatei
        '
        chkNachweisdatei.AutoSize = True
        chkNachweisdatei.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        chkNachweisdatei.Location = New Point(8, 340)
        chkNachweisdatei.Name = "chkNachweisdatei"
        chkNachweisdatei.Size = New Size(224, 19)
        chkNachweisdatei.TabIndex = 24
        chkNachweisdatei.Text = "Datei zur Fortführung des Nachweis"
        chkNachweisdatei.UseVisualStyleBackColor = True
        '
        'cmdBrowseMessdatendatei
        '
        cmdBrowseMessdatendatei.Font = New Font("Arial", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        cmdBrowseMessdatendatei.Location = New Point(565, 123)
        cmdBrowseMessdatendatei.Name = "cmdBrowseMessdatendatei"
        cmdBrowseMessdatendatei.Size = New Size(24, 24)
        cmdBrowseMessdatendatei.TabIndex = 25
        cmdBrowseMessdatendatei.Text = "..."
        cmdBrowseMessdatendatei.UseVisualStyleBackColor = True
        '
        'cmdBrowsePunktdatendatei
        '
        cmdBrowsePunktdatendatei.Font = New Font("Arial", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        cmdBrowsePunktdatendatei.Location = New Point(565, 165)
        cmdBrowsePunktdatendatei.Name = "cmdBrowsePunktdatendatei"
        cmdBrowsePunktdatendatei.Size = New Size(24, 24)
        cmdBrowsePunktdatendatei.TabIndex = 26
        cmdBrowsePunktdatendatei.Text = "..."
        cmdBrowsePunktdatendatei.UseVisualStyleBackColor = True
        '
        'cmdBrowseGeraetedatendatei
        '
        cmdBrowseGeraetedatendatei.Font = New Font("Arial", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        cmdBrowseGeraetedatendatei.Location = New Point(565, 207)
        cmdBrowseGeraetedatendatei.Name = "cmdBrowseGeraetedatendatei"
        cmdBrowseGeraetedatendatei.Size = New Size(24, 24)
        cmdBrowseGeraetedatendatei.TabIndex = 27
        cmdBrowseGeraetedatendatei.Text = "..."
        cmdBrowseGeraetedatendatei.UseVisualStyleBackColor = True
        '
        'cmdBrowseErgebnisdatei
        '
        cmdBrowseErgebnisdatei.Font = New Font("Arial", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        cmdBrowseErgebnisdatei.Location = New Point(565, 307)
        cmdBrowseErgebnisdatei.Name = "cmdBrowseErgebnisdatei"
        cmdBrowseErgebnisdatei.Size = New Size(24, 24)
        cmdBrowseErgebnisdatei.TabIndex = 28
        cmdBrowseErgebnisdatei.Text = "..."
        cmdBrowseErgebnisdatei.UseVisualStyleBackColor = True
        '
        'cmdBrowseNachweisdatei
        '
        cmdBrowseNachweisdatei.Font = New Font("Arial", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        cmdBrowseNachweisdatei.Location = New Point(565, 358)
        cmdBrowseNachweisdatei.Name = "cmdBrowseNachweisdatei"
        cmdBrowseNachweisdatei.Size = New Size(24, 24)
        cmdBrowseNachweisdatei.TabIndex = 29
        cmdBrowseNachweisdatei.Text = "..."
        cmdBrowseNachweisdatei.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        GroupBox1.Controls.Add(Label18)
        GroupBox1.Controls.Add(Label16)
        GroupBox1.Controls.Add(Label15)
        GroupBox1.Controls.Add(Label14)
        GroupBox1.Controls.Add(Label13)
        GroupBox1.Controls.Add(Label12)
        GroupBox1.Controls.Add(chkKorrMassstab)
        GroupBox1.Controls.Add(chkKorrDrift)
        GroupBox1.Controls.Add(Label11)
        GroupBox1.Controls.Add(txtmfvdA)
        GroupBox1.Controls.Add(optAusgleichungFrei)
        GroupBox1.Controls.Add(optAusgleichungFest)
        GroupBox1.Controls.Add(chkAusgleichung)
        GroupBox1.Controls.Add(chkKorrGezeiten)
        GroupBox1.Controls.Add(chkKorrLuftdruck)
        GroupBox1.Controls.Add(chkKorrHoehe)
        GroupBox1.Controls.Add(chkKorrFeedback)
        GroupBox1.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        GroupBox1.Location = New Point(7, 470)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(585, 182)
        GroupBox1.TabIndex = 30
        GroupBox1.TabStop = False
        GroupBox1.Text = "Auswerteoptionen"
        '
        'Label18
        '
        Label18.AutoSize = True
        Label18.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label18.Location = New Point(186, 156)
        Label18.Name = "Label18"
        Label18.Size = New Size(105, 13)
        Label18.TabIndex = 18
        Label18.Text = "(Verfahrensbezogen)"
        '
        'Label16
        '
        Label16.AutoSize = True
        Label16.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label16.Location = New Point(251, 138)
        Label16.Name = "Label16"
        Label16.Size = New Size(100, 13)
        Label16.TabIndex = 16
        Label16.Text = "(Messfahrtbezogen)"
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label15.Location = New Point(186, 70)
        Label15.Name = "Label15"
        Label15.Size = New Size(162, 13)
        Label15.TabIndex = 15
        Label15.Text = "(Reduktion des Gezeiteneinfluss)"
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label14.Location = New Point(186, 54)
        Label14.Name = "Label14"
        Label14.Size = New Size(165, 13)
        Label14.TabIndex = 14
        Label14.Text = "(Reduktion des Luftdruckeinfluss)"
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label13.Location = New Point(186, 22)
        Label13.Name = "Label13"
        Label13.Size = New Size(229, 13)
        Label13.TabIndex = 13
        Label13.Text = "(Maßstabskorrektur (mf) des Feedbacksystems)"
        Label13.Visible = False
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label12.Location = New Point(186, 38)
        Label12.Name = "Label12"
        Label12.Size = New Size(355, 13)
        Label12.TabIndex = 12
        Label12.Text = "(Reduktion des Schwerewertes vom Messpunkt auf die Festlegungshöhe)"
        '
        'chkKorrMassstab
        '
        chkKorrMassstab.AutoSize = True
        chkKorrMassstab.Location = New Point(14, 155)
        chkKorrMassstab.Name = "chkKorrMassstab"
        chkKorrMassstab.Size = New Size(150, 19)
        chkKorrMassstab.TabIndex = 11
        chkKorrMassstab.Text = "Maßstabsberechnung"
        chkKorrMassstab.UseVisualStyleBackColor = True
        '
        'chkKorrDrift
        '
        chkKorrDrift.AutoSize = True
        chkKorrDrift.Checked = True
        chkKorrDrift.CheckState = CheckState.Checked
        chkKorrDrift.Location = New Point(14, 137)
        chkKorrDrift.Name = "chkKorrDrift"
        chkKorrDrift.Size = New Size(237, 19)
        chkKorrDrift.TabIndex = 9
        chkKorrDrift.Text = "Driftkorrektur und Niveauberechnung"
        chkKorrDrift.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label11.Location = New Point(186, 109)
        Label11.Name = "Label11"
        Label11.Size = New Size(237, 13)
        Label11.TabIndex = 8
        Label11.Text = "Überhöhungfaktor für den mittleren Fehler a priori"
        '
        'txtmfvdA
        '
        txtmfvdA.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtmfvdA.Location = New Point(33, 104)
        txtmfvdA.Name = "txtmfvdA"
        txtmfvdA.Size = New Size(82, 23)
        txtmfvdA.TabIndex = 7
        txtmfvdA.Text = "1,0"
        '
        'optAusgleichungFrei
        '
        optAusgleichungFrei.AutoSize = True
        optAusgleichungFrei.Location = New Point(339, 90)
        optAusgleichungFrei.Name = "optAusgleichungFrei"
        optAusgleichungFrei.Size = New Size(133, 19)
        optAusgleichungFrei.TabIndex = 6
        optAusgleichungFrei.Text = "Freie Ausgleichung"
        optAusgleichungFrei.UseVisualStyleBackColor = True
        '
        'optAusgleichungFest
        '
        optAusgleichungFest.AutoSize = True
        optAusgleichungFest.Checked = True
        optAusgleichungFest.Location = New Point(189, 89)
        optAusgleichungFest.Name = "optAusgleichungFest"
        optAusgleichungFest.Size = New Size(146, 19)
        optAusgleichungFest.TabIndex = 5
        optAusgleichungFest.TabStop = True
        optAusgleichungFest.Text = "Zwangsausgleichung"
        optAusgleichungFest.UseVisualStyleBackColor = True
        '
        'chkAusgleichung
        '
        chkAusgleichung.AutoSize = True
        chkAusgleichung.Checked = True
        chkAusgleichung.CheckState = CheckState.Checked
        chkAusgleichung.Location = New Point(14, 85)
        chkAusgleichung.Name = "chkAusgleichung"
        chkAusgleichung.Size = New Size(103, 19)
        chkAusgleichung.TabIndex = 4
        chkAusgleichung.Text = "Ausgleichung"
        chkAusgleichung.UseVisualStyleBackColor = True
        '
        'chkKorrGezeiten
        '
        chkKorrGezeiten.AutoSize = True
        chkKorrGezeiten.Checked = True
        chkKorrGezeiten.CheckState = CheckState.Checked
        chkKorrGezeiten.Location = New Point(14, 69)
        chkKorrGezeiten.Name = "chkKorrGezeiten"
        chkKorrGezeiten.Size = New Size(75, 19)
        chkKorrGezeiten.TabIndex = 3
        chkKorrGezeiten.Text = "Gezeiten"
        chkKorrGezeiten.UseVisualStyleBackColor = True
        '
        'chkKorrLuftdruck
        '
        chkKorrLuftdruck.AutoSize = True
        chkKorrLuftdruck.Checked = True
        chkKorrLuftdruck.CheckState = CheckState.Checked
        chkKorrLuftdruck.Location = New Point(14, 53)
        chkKorrLuftdruck.Name = "chkKorrLuftdruck"
        chkKorrLuftdruck.Size = New Size(81, 19)
        chkKorrLuftdruck.TabIndex = 2
        chkKorrLuftdruck.Text = "Luftdruck"
        chkKorrLuftdruck.UseVisualStyleBackColor = True
        '
        'chkKorrHoehe
        '
        chkKorrHoehe.AutoSize = True
        chkKorrHoehe.Checked = True
        chkKorrHoehe.CheckState = CheckState.Checked
        chkKorrHoehe.Location = New Point(14, 37)
        chkKorrHoehe.Name = "chkKorrHoehe"
        chkKorrHoehe.Size = New Size(125, 19)
        chkKorrHoehe.TabIndex = 1
        chkKorrHoehe.Text = "Aufstellungshöhe"
        chkKorrHoehe.UseVisualStyleBackColor = True
        '
        'chkKorrFeedback
        '
        chkKorrFeedback.AutoSize = True
        chkKorrFeedback.Checked = True
        chkKorrFeedback.CheckState = CheckState.Checked
        chkKorrFeedback.Location = New Point(14, 21)
        chkKorrFeedback.Name = "chkKorrFeedback"
        chkKorrFeedback.Size = New Size(135, 19)
        chkKorrFeedback.TabIndex = 0
        chkKorrFeedback.Text = "Feedbackkorrektur"
        chkKorrFeedback.UseVisualStyleBackColor = True
        chkKorrFeedback.Visible = False
        '
        'diaOpen
        '
        diaOpen.FileName = "*.*"
        '
        'chkGrafikdatei
        '
        chkGrafikdatei.AutoSize = True
        chkGrafikdatei.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        chkGrafikdatei.Location = New Point(8, 391)
        chkGrafikdatei.Name = "chkGrafikdatei"
        chkGrafikdatei.Size = New Size(245, 19)
        chkGrafikdatei.TabIndex = 31
        chkGrafikdatei.Text = "Dateien zur Darstellung in QuantumGIS"
        chkGrafikdatei.UseVisualStyleBackColor = True
        chkGrafikdatei.Visible = False
        '
        'txtGrafikdatei1
        '
        txtGrafikdatei1.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtGrafikdatei1.Location = New Point(8, 410)
        txtGrafikdatei1.Name = "txtGrafikdatei1"
        txtGrafikdatei1.Size = New Size(557, 23)
        txtGrafikdatei1.TabIndex = 32
        txtGrafikdatei1.Visible = False
        '
        'cmdBrowseGrafikdatei1
        '
        cmdBrowseGrafikdatei1.Font = New Font("Arial", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        cmdBrowseGrafikdatei1.Location = New Point(565, 410)
        cmdBrowseGrafikdatei1.Name = "cmdBrowseGrafikdatei1"
        cmdBrowseGrafikdatei1.Size = New Size(24, 24)
        cmdBrowseGrafikdatei1.TabIndex = 33
        cmdBrowseGrafikdatei1.Text = "..."
        cmdBrowseGrafikdatei1.UseVisualStyleBackColor = True
        cmdBrowseGrafikdatei1.Visible = False
        '
        'txtGrafikdatei2
        '
        txtGrafikdatei2.Font = New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtGrafikdatei2.Location = New Point(2, 439)
        txtGrafikdatei2.Name = "txtGrafikdatei2"
        txtGrafikdatei2.Size = New Size(563, 23)
        txtGrafikdatei2.TabIndex = 34
        txtGrafikdatei2.Visible = False
        '
        'cmdBrowseGrafikdatei2
        '
        cmdBrowseGrafikdatei2.Font = New Font("Arial", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        cmdBrowseGrafikdatei2.Location = New Point(565, 439)
        cmdBrowseGrafikdatei2.Name = "cmdBrowseGrafikdatei2"
        cmdBrowseGrafikdatei2.Size = New Size(24, 24)
        cmdBrowseGrafikdatei2.TabIndex = 35
        cmdBrowseGrafikdatei2.Text = "..."
        cmdBrowseGrafikdatei2.UseVisualStyleBackColor = True
        cmdBrowseGrafikdatei2.Visible = False
        '
        'cmdDateienEinlesen
        '
        cmdDateienEinlesen.BackColor = Color.Red
        cmdDateienEinlesen.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        cmdDateienEinlesen.Location = New Point(455, 237)
        cmdDateienEinlesen.Name = "cmdDateienEinlesen"
        cmdDateienEinlesen.Size = New Size(115, 42)
        cmdDateienEinlesen.TabIndex = 36
        cmdDateienEinlesen.Text = "Dateien einlesen!"
        cmdDateienEinlesen.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        AutoScroll = True
        ClientSize = New Size(598, 689)
        Controls.Add(cmdDateienEinlesen)
        Controls.Add(txtNachweisdatei)
        Controls.Add(cmdBrowseGrafikdatei2)
        Controls.Add(txtGrafikdatei2)
        Controls.Add(cmdBrowseGrafikdatei1)
        Controls.Add(txtGrafikdatei1)
        Controls.Add(chkGrafikdatei)
        Controls.Add(GroupBox1)
        Controls.Add(cmdBrowseNachweisdatei)
        Controls.Add(cmdBrowseErgebnisdatei)
        Controls.Add(cmdBrowseGeraetedatendatei)
        Controls.Add(cmdBrowsePunktdatendatei)
        Controls.Add(cmdBrowseMessdatendatei)
        Controls.Add(chkNachweisdatei)
        Controls.Add(Label10)
        Controls.Add(Label9)
        Controls.Add(Label8)
        Controls.Add(Label7)
        Controls.Add(txtErgebnisdatei)
        Controls.Add(txtGeraetedatendatei)
        Controls.Add(txtPunktdatendatei)
        Controls.Add(txtMessdatendatei)
        Controls.Add(txtStufe)
        Controls.Add(txtHST)
        Controls.Add(txtSST)
        Controls.Add(txtOrdnung)
        Controls.Add(txtArbeitsname)
        Controls.Add(lblStufe)
        Controls.Add(lblHST)
        Controls.Add(lblSST)
        Controls.Add(lblOrdnung)
        Controls.Add(Label2)
        Controls.Add(txtArbeitsnummer)
        Controls.Add(Label1)
        Controls.Add(ToolStrip1)
        Controls.Add(sta)
        Controls.Add(MenuStrip1)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MainMenuStrip = MenuStrip1
        Name = "frmMain"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Galileo"
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        sta.ResumeLayout(False)
        sta.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()

    End Sub

End Class
