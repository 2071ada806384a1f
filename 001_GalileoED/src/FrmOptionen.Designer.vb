<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOptionen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer


    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOptionen))
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optGezeitenETERNA = New System.Windows.Forms.RadioButton()
        Me.cmdBrowseGezeitentabellen = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.optGezeitenEtgtab = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdSchrift = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkGezeitenreduktion = New System.Windows.Forms.CheckBox()
        Me.txtGravimeterfaktor = New System.Windows.Forms.TextBox()
        Me.txtLuftdruckfaktor = New System.Windows.Forms.TextBox()
        Me.txtFreiluftgradiente = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdBrowseExeEtgtab = New System.Windows.Forms.Button()
        Me.txtExeEtgtab = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.ChkAblageETGTABdaten = New System.Windows.Forms.CheckBox()
        Me.gbEterna = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ChkfreiWaehlbarEternaDatei = New System.Windows.Forms.CheckBox()
        Me.ChkfreiWaehlenEternaEXE = New System.Windows.Forms.CheckBox()
        Me.cbKompatibelEterna = New System.Windows.Forms.ComboBox()
        Me.ChkETERNAkompatibilitaet = New System.Windows.Forms.CheckBox()
        Me.cmdEternaEinstellungWiederherstellen = New System.Windows.Forms.Button()
        Me.cmdEternaEinstelungen = New System.Windows.Forms.Button()
        Me.cmdBrowseExeETERNADateien = New System.Windows.Forms.Button()
        Me.cmdBrowseExeETERNA = New System.Windows.Forms.Button()
        Me.txtExeETERNADateien = New System.Windows.Forms.TextBox()
        Me.txtExeETERNA = New System.Windows.Forms.TextBox()
        Me.gbEtgtab = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ChkfreiWaehlenEtgtabEXE = New System.Windows.Forms.CheckBox()
        Me.cbKompatibelEtgtab = New System.Windows.Forms.ComboBox()
        Me.ChkETGTABkompatibilitaet = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtExeTextdateien = New System.Windows.Forms.TextBox()
        Me.cmdBrowseTextdateien = New System.Windows.Forms.Button()
        Me.folOpen = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.gbEterna.SuspendLayout()
        Me.gbEtgtab.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(718, 1413)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(112, 35)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(840, 1413)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(112, 35)
        Me.cmdClose.TabIndex = 10
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optGezeitenETERNA)
        Me.GroupBox1.Controls.Add(Me.cmdBrowseGezeitentabellen)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.optGezeitenEtgtab)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(18, 235)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(934, 145)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gezeitenreduktion"
        '
        'optGezeitenETERNA
        '
        Me.optGezeitenETERNA.AutoSize = True
        Me.optGezeitenETERNA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.optGezeitenETERNA.Location = New System.Drawing.Point(27, 31)
        Me.optGezeitenETERNA.Name = "optGezeitenETERNA"
        Me.optGezeitenETERNA.Size = New System.Drawing.Size(101, 24)
        Me.optGezeitenETERNA.TabIndex = 11
        Me.optGezeitenETERNA.TabStop = True
        Me.optGezeitenETERNA.Text = "ETERNA"
        Me.optGezeitenETERNA.UseVisualStyleBackColor = True
        '
        'cmdBrowseGezeitentabellen
        '
        Me.cmdBrowseGezeitentabellen.Enabled = False
        Me.cmdBrowseGezeitentabellen.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseGezeitentabellen.Location = New System.Drawing.Point(873, 91)
        Me.cmdBrowseGezeitentabellen.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdBrowseGezeitentabellen.Name = "cmdBrowseGezeitentabellen"
        Me.cmdBrowseGezeitentabellen.Size = New System.Drawing.Size(42, 38)
        Me.cmdBrowseGezeitentabellen.TabIndex = 10
        Me.cmdBrowseGezeitentabellen.Text = "..."
        Me.cmdBrowseGezeitentabellen.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(24, 92)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(838, 31)
        Me.TextBox1.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 68)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 20)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Verzeichnis der Gezeitentabellen"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Enabled = False
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(249, 31)
        Me.RadioButton2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(172, 24)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Jahrestabellen DE"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'optGezeitenEtgtab
        '
        Me.optGezeitenEtgtab.AutoSize = True
        Me.optGezeitenEtgtab.Checked = True
        Me.optGezeitenEtgtab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGezeitenEtgtab.Location = New System.Drawing.Point(135, 31)
        Me.optGezeitenEtgtab.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.optGezeitenEtgtab.Name = "optGezeitenEtgtab"
        Me.optGezeitenEtgtab.Size = New System.Drawing.Size(101, 24)
        Me.optGezeitenEtgtab.TabIndex = 0
        Me.optGezeitenEtgtab.TabStop = True
        Me.optGezeitenEtgtab.Text = "ETGTAB"
        Me.optGezeitenEtgtab.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(18, 1169)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Size = New System.Drawing.Size(934, 117)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Druckereinstellungen"
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(248, 62)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(194, 31)
        Me.TextBox3.TabIndex = 10
        Me.TextBox3.Text = "0"
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(24, 62)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(193, 31)
        Me.TextBox2.TabIndex = 9
        Me.TextBox2.Text = "20"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(243, 37)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(171, 20)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Druckrand links (mm)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(20, 37)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(173, 20)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Druckrand oben (mm)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.cmdSchrift)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(18, 1296)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Size = New System.Drawing.Size(934, 86)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Schrift"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(146, 38)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(227, 25)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Verdana 10 Standard"
        '
        'cmdSchrift
        '
        Me.cmdSchrift.Enabled = False
        Me.cmdSchrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSchrift.Location = New System.Drawing.Point(24, 31)
        Me.cmdSchrift.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdSchrift.Name = "cmdSchrift"
        Me.cmdSchrift.Size = New System.Drawing.Size(112, 35)
        Me.cmdSchrift.TabIndex = 0
        Me.cmdSchrift.Text = "Einstellen"
        Me.cmdSchrift.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkGezeitenreduktion)
        Me.GroupBox4.Controls.Add(Me.txtGravimeterfaktor)
        Me.GroupBox4.Controls.Add(Me.txtLuftdruckfaktor)
        Me.GroupBox4.Controls.Add(Me.txtFreiluftgradiente)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(20, 94)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Size = New System.Drawing.Size(933, 132)
        Me.GroupBox4.TabIndex = 14
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Korrekturwerte"
        '
        'chkGezeitenreduktion
        '
        Me.chkGezeitenreduktion.AutoSize = True
        Me.chkGezeitenreduktion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGezeitenreduktion.Location = New System.Drawing.Point(22, 94)
        Me.chkGezeitenreduktion.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkGezeitenreduktion.Name = "chkGezeitenreduktion"
        Me.chkGezeitenreduktion.Size = New System.Drawing.Size(291, 24)
        Me.chkGezeitenreduktion.TabIndex = 6
        Me.chkGezeitenreduktion.Text = "Auswertung mit Gezeitenreduktion"
        Me.chkGezeitenreduktion.UseVisualStyleBackColor = True
        '
        'txtGravimeterfaktor
        '
        Me.txtGravimeterfaktor.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGravimeterfaktor.Location = New System.Drawing.Point(472, 49)
        Me.txtGravimeterfaktor.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtGravimeterfaktor.Name = "txtGravimeterfaktor"
        Me.txtGravimeterfaktor.Size = New System.Drawing.Size(194, 31)
        Me.txtGravimeterfaktor.TabIndex = 5
        '
        'txtLuftdruckfaktor
        '
        Me.txtLuftdruckfaktor.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLuftdruckfaktor.Location = New System.Drawing.Point(248, 49)
        Me.txtLuftdruckfaktor.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtLuftdruckfaktor.Name = "txtLuftdruckfaktor"
        Me.txtLuftdruckfaktor.Size = New System.Drawing.Size(194, 31)
        Me.txtLuftdruckfaktor.TabIndex = 4
        Me.txtLuftdruckfaktor.Text = " "
        '
        'txtFreiluftgradiente
        '
        Me.txtFreiluftgradiente.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFreiluftgradiente.Location = New System.Drawing.Point(22, 49)
        Me.txtFreiluftgradiente.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtFreiluftgradiente.Name = "txtFreiluftgradiente"
        Me.txtFreiluftgradiente.Size = New System.Drawing.Size(194, 31)
        Me.txtFreiluftgradiente.TabIndex = 3
        Me.txtFreiluftgradiente.Text = " "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(468, 25)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(134, 20)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Gravimeterfaktor"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(243, 25)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(205, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Luftdruckfaktor [µGal/hPa]"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(18, 25)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(204, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Freiluftgradiente [mGal/m]"
        '
        'cmdBrowseExeEtgtab
        '
        Me.cmdBrowseExeEtgtab.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseExeEtgtab.Location = New System.Drawing.Point(872, 60)
        Me.cmdBrowseExeEtgtab.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdBrowseExeEtgtab.Name = "cmdBrowseExeEtgtab"
        Me.cmdBrowseExeEtgtab.Size = New System.Drawing.Size(42, 38)
        Me.cmdBrowseExeEtgtab.TabIndex = 17
        Me.cmdBrowseExeEtgtab.Text = "..."
        Me.cmdBrowseExeEtgtab.UseVisualStyleBackColor = True
        '
        'txtExeEtgtab
        '
        Me.txtExeEtgtab.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExeEtgtab.Location = New System.Drawing.Point(26, 62)
        Me.txtExeEtgtab.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtExeEtgtab.Name = "txtExeEtgtab"
        Me.txtExeEtgtab.Size = New System.Drawing.Size(835, 31)
        Me.txtExeEtgtab.TabIndex = 16
        Me.txtExeEtgtab.Text = "ETGTAB.exe"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(18, 95)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(896, 63)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Verzeichnis der Ablageort ETGTAB.exe (Wichtig! Die Dateien ETCPOT.DAT, ETCPOT.UFT" &
    ",  libgcc_s_dw2-1.dll, libgfortran-3.dll und libquadmath-0.dll müssen im selben Ver" &
    "zeichnis wie ETGTAB.exe liegen) "
        '
        'diaOpen
        '
        Me.diaOpen.FileName = "*.*"
        '
        'ChkAblageETGTABdaten
        '
        Me.ChkAblageETGTABdaten.AutoSize = True
        Me.ChkAblageETGTABdaten.Location = New System.Drawing.Point(26, 228)
        Me.ChkAblageETGTABdaten.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkAblageETGTABdaten.Name = "ChkAblageETGTABdaten"
        Me.ChkAblageETGTABdaten.Size = New System.Drawing.Size(599, 24)
        Me.ChkAblageETGTABdaten.TabIndex = 18
        Me.ChkAblageETGTABdaten.Text = "ETGTAB.exe in AppData\local\Temp  kopieren und von dort ausführen "
        Me.ChkAblageETGTABdaten.UseVisualStyleBackColor = True
        '
        'gbEterna
        '
        Me.gbEterna.Controls.Add(Me.Label11)
        Me.gbEterna.Controls.Add(Me.Label9)
        Me.gbEterna.Controls.Add(Me.ChkfreiWaehlbarEternaDatei)
        Me.gbEterna.Controls.Add(Me.ChkfreiWaehlenEternaEXE)
        Me.gbEterna.Controls.Add(Me.cbKompatibelEterna)
        Me.gbEterna.Controls.Add(Me.ChkETERNAkompatibilitaet)
        Me.gbEterna.Controls.Add(Me.cmdEternaEinstellungWiederherstellen)
        Me.gbEterna.Controls.Add(Me.cmdEternaEinstelungen)
        Me.gbEterna.Controls.Add(Me.cmdBrowseExeETERNADateien)
        Me.gbEterna.Controls.Add(Me.cmdBrowseExeETERNA)
        Me.gbEterna.Controls.Add(Me.txtExeETERNADateien)
        Me.gbEterna.Controls.Add(Me.txtExeETERNA)
        Me.gbEterna.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbEterna.Location = New System.Drawing.Point(20, 389)
        Me.gbEterna.Name = "gbEterna"
        Me.gbEterna.Size = New System.Drawing.Size(932, 461)
        Me.gbEterna.TabIndex = 19
        Me.gbEterna.TabStop = False
        Me.gbEterna.Text = "ETERNA"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(25, 110)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(835, 111)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = resources.GetString("Label11.Text")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(26, 280)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(518, 20)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Empfehlung: Auswertung mit Kompatibilitätsmodus (Windows 8)"
        '
        'ChkfreiWaehlbarEternaDatei
        '
        Me.ChkfreiWaehlbarEternaDatei.AutoSize = True
        Me.ChkfreiWaehlbarEternaDatei.Location = New System.Drawing.Point(26, 323)
        Me.ChkfreiWaehlbarEternaDatei.Name = "ChkfreiWaehlbarEternaDatei"
        Me.ChkfreiWaehlbarEternaDatei.Size = New System.Drawing.Size(519, 24)
        Me.ChkfreiWaehlbarEternaDatei.TabIndex = 11
        Me.ChkfreiWaehlbarEternaDatei.Text = "Frei wählbarer Ablageort für die ETERNA In-/Output Dateien"
        Me.ChkfreiWaehlbarEternaDatei.UseVisualStyleBackColor = True
        '
        'ChkfreiWaehlenEternaEXE
        '
        Me.ChkfreiWaehlenEternaEXE.AutoSize = True
        Me.ChkfreiWaehlenEternaEXE.Location = New System.Drawing.Point(26, 27)
        Me.ChkfreiWaehlenEternaEXE.Name = "ChkfreiWaehlenEternaEXE"
        Me.ChkfreiWaehlenEternaEXE.Size = New System.Drawing.Size(410, 24)
        Me.ChkfreiWaehlenEternaEXE.TabIndex = 10
        Me.ChkfreiWaehlenEternaEXE.Text = "Frei wählbarer Ablageort für die ETRERNA.exe"
        Me.ChkfreiWaehlenEternaEXE.UseVisualStyleBackColor = True
        '
        'cbKompatibelEterna
        '
        Me.cbKompatibelEterna.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKompatibelEterna.FormattingEnabled = True
        Me.cbKompatibelEterna.Items.AddRange(New Object() {"Windows Vista", "Windows Vista (Service Pack 1)", "Windows Vista (Service Pack 2)", "Windows 7", "Windows 8"})
        Me.cbKompatibelEterna.Location = New System.Drawing.Point(451, 247)
        Me.cbKompatibelEterna.Name = "cbKompatibelEterna"
        Me.cbKompatibelEterna.Size = New System.Drawing.Size(295, 28)
        Me.cbKompatibelEterna.TabIndex = 8
        '
        'ChkETERNAkompatibilitaet
        '
        Me.ChkETERNAkompatibilitaet.AutoSize = True
        Me.ChkETERNAkompatibilitaet.Location = New System.Drawing.Point(26, 249)
        Me.ChkETERNAkompatibilitaet.Name = "ChkETERNAkompatibilitaet"
        Me.ChkETERNAkompatibilitaet.Size = New System.Drawing.Size(419, 24)
        Me.ChkETERNAkompatibilitaet.TabIndex = 7
        Me.ChkETERNAkompatibilitaet.Text = "Programm im Kopatibilitätsmodus ausführen für:"
        Me.ChkETERNAkompatibilitaet.UseVisualStyleBackColor = True
        '
        'cmdEternaEinstellungWiederherstellen
        '
        Me.cmdEternaEinstellungWiederherstellen.Location = New System.Drawing.Point(363, 392)
        Me.cmdEternaEinstellungWiederherstellen.Name = "cmdEternaEinstellungWiederherstellen"
        Me.cmdEternaEinstellungWiederherstellen.Size = New System.Drawing.Size(550, 43)
        Me.cmdEternaEinstellungWiederherstellen.TabIndex = 6
        Me.cmdEternaEinstellungWiederherstellen.Text = "Standardeinstellungen wiederherstellen"
        Me.cmdEternaEinstellungWiederherstellen.UseVisualStyleBackColor = True
        '
        'cmdEternaEinstelungen
        '
        Me.cmdEternaEinstelungen.Location = New System.Drawing.Point(26, 394)
        Me.cmdEternaEinstelungen.Name = "cmdEternaEinstelungen"
        Me.cmdEternaEinstelungen.Size = New System.Drawing.Size(297, 42)
        Me.cmdEternaEinstelungen.TabIndex = 5
        Me.cmdEternaEinstelungen.Text = "Einstellungen bearbeiten"
        Me.cmdEternaEinstelungen.UseVisualStyleBackColor = True
        '
        'cmdBrowseExeETERNADateien
        '
        Me.cmdBrowseExeETERNADateien.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdBrowseExeETERNADateien.Location = New System.Drawing.Point(872, 352)
        Me.cmdBrowseExeETERNADateien.Name = "cmdBrowseExeETERNADateien"
        Me.cmdBrowseExeETERNADateien.Size = New System.Drawing.Size(42, 38)
        Me.cmdBrowseExeETERNADateien.TabIndex = 4
        Me.cmdBrowseExeETERNADateien.Text = "..."
        Me.cmdBrowseExeETERNADateien.UseVisualStyleBackColor = True
        '
        'cmdBrowseExeETERNA
        '
        Me.cmdBrowseExeETERNA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdBrowseExeETERNA.Location = New System.Drawing.Point(872, 58)
        Me.cmdBrowseExeETERNA.Name = "cmdBrowseExeETERNA"
        Me.cmdBrowseExeETERNA.Size = New System.Drawing.Size(42, 38)
        Me.cmdBrowseExeETERNA.TabIndex = 3
        Me.cmdBrowseExeETERNA.Text = "..."
        Me.cmdBrowseExeETERNA.UseVisualStyleBackColor = True
        '
        'txtExeETERNADateien
        '
        Me.txtExeETERNADateien.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.txtExeETERNADateien.Location = New System.Drawing.Point(26, 354)
        Me.txtExeETERNADateien.Name = "txtExeETERNADateien"
        Me.txtExeETERNADateien.Size = New System.Drawing.Size(835, 31)
        Me.txtExeETERNADateien.TabIndex = 2
        '
        'txtExeETERNA
        '
        Me.txtExeETERNA.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.txtExeETERNA.Location = New System.Drawing.Point(26, 58)
        Me.txtExeETERNA.Name = "txtExeETERNA"
        Me.txtExeETERNA.Size = New System.Drawing.Size(835, 31)
        Me.txtExeETERNA.TabIndex = 1
        '
        'gbEtgtab
        '
        Me.gbEtgtab.Controls.Add(Me.Label10)
        Me.gbEtgtab.Controls.Add(Me.ChkfreiWaehlenEtgtabEXE)
        Me.gbEtgtab.Controls.Add(Me.cbKompatibelEtgtab)
        Me.gbEtgtab.Controls.Add(Me.ChkETGTABkompatibilitaet)
        Me.gbEtgtab.Controls.Add(Me.txtExeEtgtab)
        Me.gbEtgtab.Controls.Add(Me.ChkAblageETGTABdaten)
        Me.gbEtgtab.Controls.Add(Me.cmdBrowseExeEtgtab)
        Me.gbEtgtab.Controls.Add(Me.Label8)
        Me.gbEtgtab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbEtgtab.Location = New System.Drawing.Point(20, 856)
        Me.gbEtgtab.Name = "gbEtgtab"
        Me.gbEtgtab.Size = New System.Drawing.Size(933, 308)
        Me.gbEtgtab.TabIndex = 20
        Me.gbEtgtab.TabStop = False
        Me.gbEtgtab.Text = "ETGTAB"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(26, 191)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(528, 20)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Empfehlung: Auswertung mit Kompatibilitätsmodus (Windows 95)"
        '
        'ChkfreiWaehlenEtgtabEXE
        '
        Me.ChkfreiWaehlenEtgtabEXE.AutoSize = True
        Me.ChkfreiWaehlenEtgtabEXE.Location = New System.Drawing.Point(22, 28)
        Me.ChkfreiWaehlenEtgtabEXE.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkfreiWaehlenEtgtabEXE.Name = "ChkfreiWaehlenEtgtabEXE"
        Me.ChkfreiWaehlenEtgtabEXE.Size = New System.Drawing.Size(396, 24)
        Me.ChkfreiWaehlenEtgtabEXE.TabIndex = 21
        Me.ChkfreiWaehlenEtgtabEXE.Text = "Frei wählbarer Ablageort für die ETGTAB.exe"
        Me.ChkfreiWaehlenEtgtabEXE.UseVisualStyleBackColor = True
        '
        'cbKompatibelEtgtab
        '
        Me.cbKompatibelEtgtab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKompatibelEtgtab.FormattingEnabled = True
        Me.cbKompatibelEtgtab.Items.AddRange(New Object() {"Windows 95", "Windows 98 / Windows Me", "Windows XP (Service Pack 2)", "Windows XP (Service Pack 3)", "Windows Vista", "Windows Vista (Service Pack 1)", "Windows Vista (Service Pack 2)", "Windows 7", "Windows 8"})
        Me.cbKompatibelEtgtab.Location = New System.Drawing.Point(451, 151)
        Me.cbKompatibelEtgtab.Name = "cbKompatibelEtgtab"
        Me.cbKompatibelEtgtab.Size = New System.Drawing.Size(295, 28)
        Me.cbKompatibelEtgtab.TabIndex = 20
        '
        'ChkETGTABkompatibilitaet
        '
        Me.ChkETGTABkompatibilitaet.AutoSize = True
        Me.ChkETGTABkompatibilitaet.Location = New System.Drawing.Point(26, 153)
        Me.ChkETGTABkompatibilitaet.Name = "ChkETGTABkompatibilitaet"
        Me.ChkETGTABkompatibilitaet.Size = New System.Drawing.Size(419, 24)
        Me.ChkETGTABkompatibilitaet.TabIndex = 19
        Me.ChkETGTABkompatibilitaet.Text = "Programm im Kopatibilitätsmodus ausführen für:"
        Me.ChkETGTABkompatibilitaet.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(38, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 20)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Editor"
        '
        'txtExeTextdateien
        '
        Me.txtExeTextdateien.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.txtExeTextdateien.Location = New System.Drawing.Point(42, 48)
        Me.txtExeTextdateien.Name = "txtExeTextdateien"
        Me.txtExeTextdateien.Size = New System.Drawing.Size(838, 31)
        Me.txtExeTextdateien.TabIndex = 22
        '
        'cmdBrowseTextdateien
        '
        Me.cmdBrowseTextdateien.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdBrowseTextdateien.Location = New System.Drawing.Point(891, 48)
        Me.cmdBrowseTextdateien.Name = "cmdBrowseTextdateien"
        Me.cmdBrowseTextdateien.Size = New System.Drawing.Size(42, 38)
        Me.cmdBrowseTextdateien.TabIndex = 23
        Me.cmdBrowseTextdateien.Text = "..."
        Me.cmdBrowseTextdateien.UseVisualStyleBackColor = True
        '
        'folOpen
        '
        '
        'FrmOptionen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(970, 1338)
        Me.Controls.Add(Me.cmdBrowseTextdateien)
        Me.Controls.Add(Me.txtExeTextdateien)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.gbEtgtab)
        Me.Controls.Add(Me.gbEterna)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOptionen"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Optionen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.gbEterna.ResumeLayout(False)
        Me.gbEterna.PerformLayout()
        Me.gbEtgtab.ResumeLayout(False)
        Me.gbEtgtab.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdClose As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cmdBrowseGezeitentabellen As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents optGezeitenEtgtab As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents cmdSchrift As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents txtGravimeterfaktor As TextBox
    Friend WithEvents txtLuftdruckfaktor As TextBox
    Friend WithEvents txtFreiluftgradiente As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents chkGezeitenreduktion As CheckBox
    Friend WithEvents cmdBrowseExeEtgtab As Button
    Friend WithEvents txtExeEtgtab As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents diaOpen As OpenFileDialog
    Friend WithEvents ChkAblageETGTABdaten As CheckBox
    Friend WithEvents optGezeitenETERNA As RadioButton
    Friend WithEvents gbEterna As GroupBox
    Friend WithEvents cbKompatibelEterna As ComboBox
    Friend WithEvents ChkETERNAkompatibilitaet As CheckBox
    Friend WithEvents cmdEternaEinstellungWiederherstellen As Button
    Friend WithEvents cmdEternaEinstelungen As Button
    Friend WithEvents cmdBrowseExeETERNADateien As Button
    Friend WithEvents cmdBrowseExeETERNA As Button
    Friend WithEvents txtExeETERNADateien As TextBox
    Friend WithEvents txtExeETERNA As TextBox
    Friend WithEvents gbEtgtab As GroupBox
    Friend WithEvents cbKompatibelEtgtab As ComboBox
    Friend WithEvents ChkETGTABkompatibilitaet As CheckBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtExeTextdateien As TextBox
    Friend WithEvents cmdBrowseTextdateien As Button
    Friend WithEvents folOpen As FolderBrowserDialog
    Friend WithEvents ChkfreiWaehlbarEternaDatei As CheckBox
    Friend WithEvents ChkfreiWaehlenEternaEXE As CheckBox
    Friend WithEvents ChkfreiWaehlenEtgtabEXE As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
End Class
