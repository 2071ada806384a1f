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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtExeMessdatendatei = New System.Windows.Forms.TextBox()
        Me.cmdBrowseExeMessdatendatei = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtExeTextdateien = New System.Windows.Forms.TextBox()
        Me.txtFreiluftgradiente = New System.Windows.Forms.TextBox()
        Me.txtLuftdruckfaktor = New System.Windows.Forms.TextBox()
        Me.txtGravimeterfaktor = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optGezeitenETERNA = New System.Windows.Forms.RadioButton()
        Me.txtGezeitendllVersion = New System.Windows.Forms.TextBox()
        Me.optGezeitenDll = New System.Windows.Forms.RadioButton()
        Me.optGezeitenEtgtab = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAfisdatei = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtZeilenBlatt = New System.Windows.Forms.TextBox()
        Me.txtZeilenRand = New System.Windows.Forms.TextBox()
        Me.txtGrafikRand = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdStandard = New System.Windows.Forms.Button()
        Me.cmdBrowseTextdateien = New System.Windows.Forms.Button()
        Me.cmdBrowseAfisdatei = New System.Windows.Forms.Button()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtExeGrafik = New System.Windows.Forms.TextBox()
        Me.cmdBrowseGrafik = New System.Windows.Forms.Button()
        Me.ChkUpdateprüfung = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.optOhneGeraetedatei = New System.Windows.Forms.RadioButton()
        Me.optMitGeraetedatei = New System.Windows.Forms.RadioButton()
        Me.txtWMSDienst = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.gbEterna = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ChkfreiWaehlbarEternaDatei = New System.Windows.Forms.CheckBox()
        Me.ChkfreiWaehlenEternaEXE = New System.Windows.Forms.CheckBox()
        Me.ChkETERNAkompatibilitaet = New System.Windows.Forms.CheckBox()
        Me.cbKompatibelEterna = New System.Windows.Forms.ComboBox()
        Me.cmdEternaEinstellungWiederherstellen = New System.Windows.Forms.Button()
        Me.cmdEternaEinstelungen = New System.Windows.Forms.Button()
        Me.cmdBrowseExeETERNADateien = New System.Windows.Forms.Button()
        Me.txtExeETERNADateien = New System.Windows.Forms.TextBox()
        Me.cmdBrowseExeETERNA = New System.Windows.Forms.Button()
        Me.txtExeETERNA = New System.Windows.Forms.TextBox()
        Me.gbEtgtab = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ChkfreiWaehlenEtgtabEXE = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbKompatibelEtgtab = New System.Windows.Forms.ComboBox()
        Me.ChkETGTABkompatibilitaet = New System.Windows.Forms.CheckBox()
        Me.ChkAblageETGTABdaten = New System.Windows.Forms.CheckBox()
        Me.cmdBrowseExeEtgtab = New System.Windows.Forms.Button()
        Me.txtExeEtgtab = New System.Windows.Forms.TextBox()
        Me.folOpen = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbEterna.SuspendLayout()
        Me.gbEtgtab.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(242, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Programm zur Bearbeitung der Messdaten"
        '
        'txtExeMessdatendatei
        '
        Me.txtExeMessdatendatei.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExeMessdatendatei.Location = New System.Drawing.Point(15, 25)
        Me.txtExeMessdatendatei.Name = "txtExeMessdatendatei"
        Me.txtExeMessdatendatei.Size = New System.Drawing.Size(586, 23)
        Me.txtExeMessdatendatei.TabIndex = 0
        Me.txtExeMessdatendatei.Text = "GalileoED.exe"
        '
        'cmdBrowseExeMessdatendatei
        '
        Me.cmdBrowseExeMessdatendatei.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseExeMessdatendatei.Location = New System.Drawing.Point(598, 25)
        Me.cmdBrowseExeMessdatendatei.Name = "cmdBrowseExeMessdatendatei"
        Me.cmdBrowseExeMessdatendatei.Size = New System.Drawing.Size(24, 25)
        Me.cmdBrowseExeMessdatendatei.TabIndex = 1
        Me.cmdBrowseExeMessdatendatei.Text = "..."
        Me.cmdBrowseExeMessdatendatei.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Editor"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 182)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Freiluftgradiente [mGal/m]"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(184, 182)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(260, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Faktor für die Luftdruckreduktion [µGal/hPa]"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(457, 182)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Gravimeterfaktor"
        '
        'txtExeTextdateien
        '
        Me.txtExeTextdateien.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExeTextdateien.Location = New System.Drawing.Point(15, 66)
        Me.txtExeTextdateien.Name = "txtExeTextdateien"
        Me.txtExeTextdateien.Size = New System.Drawing.Size(586, 23)
        Me.txtExeTextdateien.TabIndex = 2
        Me.txtExeTextdateien.Text = "Notepad.exe"
        '
        'txtFreiluftgradiente
        '
        Me.txtFreiluftgradiente.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFreiluftgradiente.Location = New System.Drawing.Point(14, 198)
        Me.txtFreiluftgradiente.Name = "txtFreiluftgradiente"
        Me.txtFreiluftgradiente.Size = New System.Drawing.Size(152, 23)
        Me.txtFreiluftgradiente.TabIndex = 4
        Me.txtFreiluftgradiente.Text = "-0,3087"
        '
        'txtLuftdruckfaktor
        '
        Me.txtLuftdruckfaktor.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLuftdruckfaktor.Location = New System.Drawing.Point(185, 198)
        Me.txtLuftdruckfaktor.Name = "txtLuftdruckfaktor"
        Me.txtLuftdruckfaktor.Size = New System.Drawing.Size(253, 23)
        Me.txtLuftdruckfaktor.TabIndex = 5
        Me.txtLuftdruckfaktor.Text = "0,3"
        '
        'txtGravimeterfaktor
        '
        Me.txtGravimeterfaktor.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGravimeterfaktor.Location = New System.Drawing.Point(459, 198)
        Me.txtGravimeterfaktor.Name = "txtGravimeterfaktor"
        Me.txtGravimeterfaktor.Size = New System.Drawing.Size(99, 23)
        Me.txtGravimeterfaktor.TabIndex = 6
        Me.txtGravimeterfaktor.Text = "1,00"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optGezeitenETERNA)
        Me.GroupBox1.Controls.Add(Me.txtGezeitendllVersion)
        Me.GroupBox1.Controls.Add(Me.optGezeitenDll)
        Me.GroupBox1.Controls.Add(Me.optGezeitenEtgtab)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(15, 302)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(606, 46)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gezeitenberechnung nach"
        '
        'optGezeitenETERNA
        '
        Me.optGezeitenETERNA.AutoSize = True
        Me.optGezeitenETERNA.Checked = True
        Me.optGezeitenETERNA.Location = New System.Drawing.Point(7, 19)
        Me.optGezeitenETERNA.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optGezeitenETERNA.Name = "optGezeitenETERNA"
        Me.optGezeitenETERNA.Size = New System.Drawing.Size(75, 17)
        Me.optGezeitenETERNA.TabIndex = 3
        Me.optGezeitenETERNA.TabStop = True
        Me.optGezeitenETERNA.Text = "ETERNA"
        Me.optGezeitenETERNA.UseVisualStyleBackColor = True
        '
        'txtGezeitendllVersion
        '
        Me.txtGezeitendllVersion.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGezeitendllVersion.Location = New System.Drawing.Point(311, 16)
        Me.txtGezeitendllVersion.Name = "txtGezeitendllVersion"
        Me.txtGezeitendllVersion.Size = New System.Drawing.Size(88, 23)
        Me.txtGezeitendllVersion.TabIndex = 2
        '
        'optGezeitenDll
        '
        Me.optGezeitenDll.AutoSize = True
        Me.optGezeitenDll.Location = New System.Drawing.Point(163, 19)
        Me.optGezeitenDll.Name = "optGezeitenDll"
        Me.optGezeitenDll.Size = New System.Drawing.Size(250, 17)
        Me.optGezeitenDll.TabIndex = 1
        Me.optGezeitenDll.Text = "Gezeiten.dll  (Version                         )"
        Me.optGezeitenDll.UseVisualStyleBackColor = True
        '
        'optGezeitenEtgtab
        '
        Me.optGezeitenEtgtab.AutoSize = True
        Me.optGezeitenEtgtab.Location = New System.Drawing.Point(83, 19)
        Me.optGezeitenEtgtab.Name = "optGezeitenEtgtab"
        Me.optGezeitenEtgtab.Size = New System.Drawing.Size(74, 17)
        Me.optGezeitenEtgtab.TabIndex = 0
        Me.optGezeitenEtgtab.Text = "ETGTAB"
        Me.optGezeitenEtgtab.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 939)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Textliste für AFIS"
        '
        'txtAfisdatei
        '
        Me.txtAfisdatei.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAfisdatei.Location = New System.Drawing.Point(15, 955)
        Me.txtAfisdatei.Name = "txtAfisdatei"
        Me.txtAfisdatei.Size = New System.Drawing.Size(572, 23)
        Me.txtAfisdatei.TabIndex = 8
        Me.txtAfisdatei.Text = "afis.txt"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 981)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(182, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Zeilenanzahl der Ergebnisdatei"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(209, 981)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(243, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Heftrand der Ergebnisdatei (Zeilenanzahl)"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(457, 981)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(146, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Heftrand der Grafik (mm)"
        '
        'txtZeilenBlatt
        '
        Me.txtZeilenBlatt.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZeilenBlatt.Location = New System.Drawing.Point(15, 996)
        Me.txtZeilenBlatt.Name = "txtZeilenBlatt"
        Me.txtZeilenBlatt.Size = New System.Drawing.Size(152, 23)
        Me.txtZeilenBlatt.TabIndex = 10
        Me.txtZeilenBlatt.Text = "50"
        '
        'txtZeilenRand
        '
        Me.txtZeilenRand.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZeilenRand.Location = New System.Drawing.Point(211, 996)
        Me.txtZeilenRand.Name = "txtZeilenRand"
        Me.txtZeilenRand.Size = New System.Drawing.Size(152, 23)
        Me.txtZeilenRand.TabIndex = 11
        Me.txtZeilenRand.Text = "5"
        '
        'txtGrafikRand
        '
        Me.txtGrafikRand.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrafikRand.Location = New System.Drawing.Point(459, 996)
        Me.txtGrafikRand.Name = "txtGrafikRand"
        Me.txtGrafikRand.Size = New System.Drawing.Size(152, 23)
        Me.txtGrafikRand.TabIndex = 12
        Me.txtGrafikRand.Text = "20"
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(522, 1072)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 25)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdStandard
        '
        Me.cmdStandard.Location = New System.Drawing.Point(15, 1072)
        Me.cmdStandard.Name = "cmdStandard"
        Me.cmdStandard.Size = New System.Drawing.Size(179, 25)
        Me.cmdStandard.TabIndex = 13
        Me.cmdStandard.Text = "Alles auf Standard setzen"
        Me.cmdStandard.UseVisualStyleBackColor = True
        '
        'cmdBrowseTextdateien
        '
        Me.cmdBrowseTextdateien.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseTextdateien.Location = New System.Drawing.Point(598, 66)
        Me.cmdBrowseTextdateien.Name = "cmdBrowseTextdateien"
        Me.cmdBrowseTextdateien.Size = New System.Drawing.Size(24, 25)
        Me.cmdBrowseTextdateien.TabIndex = 3
        Me.cmdBrowseTextdateien.Text = "..."
        Me.cmdBrowseTextdateien.UseVisualStyleBackColor = True
        '
        'cmdBrowseAfisdatei
        '
        Me.cmdBrowseAfisdatei.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseAfisdatei.Location = New System.Drawing.Point(590, 953)
        Me.cmdBrowseAfisdatei.Name = "cmdBrowseAfisdatei"
        Me.cmdBrowseAfisdatei.Size = New System.Drawing.Size(24, 25)
        Me.cmdBrowseAfisdatei.TabIndex = 9
        Me.cmdBrowseAfisdatei.Text = "..."
        Me.cmdBrowseAfisdatei.UseVisualStyleBackColor = True
        '
        'diaOpen
        '
        Me.diaOpen.FileName = "*.*"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(13, 1026)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Dezimaltrenner = Komma"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 92)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(225, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Programm zur Darstellung der Grafiken"
        Me.Label11.Visible = False
        '
        'txtExeGrafik
        '
        Me.txtExeGrafik.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExeGrafik.Location = New System.Drawing.Point(15, 109)
        Me.txtExeGrafik.Name = "txtExeGrafik"
        Me.txtExeGrafik.Size = New System.Drawing.Size(586, 24)
        Me.txtExeGrafik.TabIndex = 19
        Me.txtExeGrafik.Visible = False
        '
        'cmdBrowseGrafik
        '
        Me.cmdBrowseGrafik.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseGrafik.Location = New System.Drawing.Point(598, 109)
        Me.cmdBrowseGrafik.Name = "cmdBrowseGrafik"
        Me.cmdBrowseGrafik.Size = New System.Drawing.Size(24, 25)
        Me.cmdBrowseGrafik.TabIndex = 20
        Me.cmdBrowseGrafik.Text = "..."
        Me.cmdBrowseGrafik.UseVisualStyleBackColor = True
        Me.cmdBrowseGrafik.Visible = False
        '
        'ChkUpdateprüfung
        '
        Me.ChkUpdateprüfung.Checked = True
        Me.ChkUpdateprüfung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkUpdateprüfung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUpdateprüfung.Location = New System.Drawing.Point(18, 1050)
        Me.ChkUpdateprüfung.Name = "ChkUpdateprüfung"
        Me.ChkUpdateprüfung.Size = New System.Drawing.Size(481, 16)
        Me.ChkUpdateprüfung.TabIndex = 21
        Me.ChkUpdateprüfung.Text = "bei jedem Programmstart auf eine neue Version prüfen und ggf. Hinweis anzeigen"
        Me.ChkUpdateprüfung.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.optOhneGeraetedatei)
        Me.GroupBox2.Controls.Add(Me.optMitGeraetedatei)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(16, 238)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(606, 58)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Gerätedatei"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(251, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(319, 34)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "(Gravimetermaßstab und Höhenoffset müssen in der Messdatei angegeben sein)"
        '
        'optOhneGeraetedatei
        '
        Me.optOhneGeraetedatei.AutoSize = True
        Me.optOhneGeraetedatei.Location = New System.Drawing.Point(122, 19)
        Me.optOhneGeraetedatei.Name = "optOhneGeraetedatei"
        Me.optOhneGeraetedatei.Size = New System.Drawing.Size(123, 17)
        Me.optOhneGeraetedatei.TabIndex = 1
        Me.optOhneGeraetedatei.Text = "ohne Gerätedatei"
        Me.optOhneGeraetedatei.UseVisualStyleBackColor = True
        '
        'optMitGeraetedatei
        '
        Me.optMitGeraetedatei.AutoSize = True
        Me.optMitGeraetedatei.Checked = True
        Me.optMitGeraetedatei.Location = New System.Drawing.Point(5, 19)
        Me.optMitGeraetedatei.Name = "optMitGeraetedatei"
        Me.optMitGeraetedatei.Size = New System.Drawing.Size(111, 17)
        Me.optMitGeraetedatei.TabIndex = 0
        Me.optMitGeraetedatei.TabStop = True
        Me.optMitGeraetedatei.Text = "mit Gerätedatei"
        Me.optMitGeraetedatei.UseVisualStyleBackColor = True
        '
        'txtWMSDienst
        '
        Me.txtWMSDienst.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWMSDienst.Location = New System.Drawing.Point(14, 152)
        Me.txtWMSDienst.Name = "txtWMSDienst"
        Me.txtWMSDienst.Size = New System.Drawing.Size(586, 24)
        Me.txtWMSDienst.TabIndex = 24
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(11, 136)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(147, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "Adresse des Wms-Dienst"
        '
        'gbEterna
        '
        Me.gbEterna.Controls.Add(Me.Label14)
        Me.gbEterna.Controls.Add(Me.Label15)
        Me.gbEterna.Controls.Add(Me.ChkfreiWaehlbarEternaDatei)
        Me.gbEterna.Controls.Add(Me.ChkfreiWaehlenEternaEXE)
        Me.gbEterna.Controls.Add(Me.ChkETERNAkompatibilitaet)
        Me.gbEterna.Controls.Add(Me.cbKompatibelEterna)
        Me.gbEterna.Controls.Add(Me.cmdEternaEinstellungWiederherstellen)
        Me.gbEterna.Controls.Add(Me.cmdEternaEinstelungen)
        Me.gbEterna.Controls.Add(Me.cmdBrowseExeETERNADateien)
        Me.gbEterna.Controls.Add(Me.txtExeETERNADateien)
        Me.gbEterna.Controls.Add(Me.cmdBrowseExeETERNA)
        Me.gbEterna.Controls.Add(Me.txtExeETERNA)
        Me.gbEterna.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbEterna.Location = New System.Drawing.Point(13, 364)
        Me.gbEterna.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.gbEterna.Name = "gbEterna"
        Me.gbEterna.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.gbEterna.Size = New System.Drawing.Size(609, 302)
        Me.gbEterna.TabIndex = 40
        Me.gbEterna.TabStop = False
        Me.gbEterna.Text = "ETERNA"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 172)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(363, 13)
        Me.Label14.TabIndex = 54
        Me.Label14.Text = "Empfehlung: Auswertung mit Kompatibilitätsmodus (Windows 8)"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(3, 81)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(573, 65)
        Me.Label15.TabIndex = 53
        Me.Label15.Text = resources.GetString("Label15.Text")
        '
        'ChkfreiWaehlbarEternaDatei
        '
        Me.ChkfreiWaehlbarEternaDatei.AutoSize = True
        Me.ChkfreiWaehlbarEternaDatei.Location = New System.Drawing.Point(8, 203)
        Me.ChkfreiWaehlbarEternaDatei.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ChkfreiWaehlbarEternaDatei.Name = "ChkfreiWaehlbarEternaDatei"
        Me.ChkfreiWaehlbarEternaDatei.Size = New System.Drawing.Size(369, 17)
        Me.ChkfreiWaehlbarEternaDatei.TabIndex = 52
        Me.ChkfreiWaehlbarEternaDatei.Text = "Frei wählbarer Ablageort für die ETERNA In-/Output Dateien"
        Me.ChkfreiWaehlbarEternaDatei.UseVisualStyleBackColor = True
        '
        'ChkfreiWaehlenEternaEXE
        '
        Me.ChkfreiWaehlenEternaEXE.AutoSize = True
        Me.ChkfreiWaehlenEternaEXE.Location = New System.Drawing.Point(9, 24)
        Me.ChkfreiWaehlenEternaEXE.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ChkfreiWaehlenEternaEXE.Name = "ChkfreiWaehlenEternaEXE"
        Me.ChkfreiWaehlenEternaEXE.Size = New System.Drawing.Size(291, 17)
        Me.ChkfreiWaehlenEternaEXE.TabIndex = 51
        Me.ChkfreiWaehlenEternaEXE.Text = "Frei wählbarer Ablageort für die ETRERNA.exe"
        Me.ChkfreiWaehlenEternaEXE.UseVisualStyleBackColor = True
        '
        'ChkETERNAkompatibilitaet
        '
        Me.ChkETERNAkompatibilitaet.AutoSize = True
        Me.ChkETERNAkompatibilitaet.Location = New System.Drawing.Point(8, 150)
        Me.ChkETERNAkompatibilitaet.Name = "ChkETERNAkompatibilitaet"
        Me.ChkETERNAkompatibilitaet.Size = New System.Drawing.Size(293, 17)
        Me.ChkETERNAkompatibilitaet.TabIndex = 50
        Me.ChkETERNAkompatibilitaet.Text = "Programm im Kopatibilitätsmodus ausführen für:"
        Me.ChkETERNAkompatibilitaet.UseVisualStyleBackColor = True
        '
        'cbKompatibelEterna
        '
        Me.cbKompatibelEterna.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKompatibelEterna.FormattingEnabled = True
        Me.cbKompatibelEterna.Items.AddRange(New Object() {"Windows Vista", "Windows Vista (Service Pack 1)", "Windows Vista (Service Pack 2)", "Windows 7", "Windows 8"})
        Me.cbKompatibelEterna.Location = New System.Drawing.Point(300, 148)
        Me.cbKompatibelEterna.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cbKompatibelEterna.Name = "cbKompatibelEterna"
        Me.cbKompatibelEterna.Size = New System.Drawing.Size(195, 21)
        Me.cbKompatibelEterna.TabIndex = 48
        '
        'cmdEternaEinstellungWiederherstellen
        '
        Me.cmdEternaEinstellungWiederherstellen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdEternaEinstellungWiederherstellen.Location = New System.Drawing.Point(300, 250)
        Me.cmdEternaEinstellungWiederherstellen.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cmdEternaEinstellungWiederherstellen.Name = "cmdEternaEinstellungWiederherstellen"
        Me.cmdEternaEinstellungWiederherstellen.Size = New System.Drawing.Size(276, 25)
        Me.cmdEternaEinstellungWiederherstellen.TabIndex = 47
        Me.cmdEternaEinstellungWiederherstellen.Text = "Standardeinstellungen wiederherstellen"
        Me.cmdEternaEinstellungWiederherstellen.UseVisualStyleBackColor = True
        '
        'cmdEternaEinstelungen
        '
        Me.cmdEternaEinstelungen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdEternaEinstelungen.Location = New System.Drawing.Point(6, 250)
        Me.cmdEternaEinstelungen.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cmdEternaEinstelungen.Name = "cmdEternaEinstelungen"
        Me.cmdEternaEinstelungen.Size = New System.Drawing.Size(195, 25)
        Me.cmdEternaEinstelungen.TabIndex = 46
        Me.cmdEternaEinstelungen.Text = "Einstellungen bearbeiten"
        Me.cmdEternaEinstelungen.UseVisualStyleBackColor = True
        '
        'cmdBrowseExeETERNADateien
        '
        Me.cmdBrowseExeETERNADateien.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseExeETERNADateien.Location = New System.Drawing.Point(577, 225)
        Me.cmdBrowseExeETERNADateien.Name = "cmdBrowseExeETERNADateien"
        Me.cmdBrowseExeETERNADateien.Size = New System.Drawing.Size(24, 25)
        Me.cmdBrowseExeETERNADateien.TabIndex = 45
        Me.cmdBrowseExeETERNADateien.Text = "..."
        Me.cmdBrowseExeETERNADateien.UseVisualStyleBackColor = True
        '
        'txtExeETERNADateien
        '
        Me.txtExeETERNADateien.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExeETERNADateien.Location = New System.Drawing.Point(6, 225)
        Me.txtExeETERNADateien.Name = "txtExeETERNADateien"
        Me.txtExeETERNADateien.Size = New System.Drawing.Size(571, 23)
        Me.txtExeETERNADateien.TabIndex = 43
        '
        'cmdBrowseExeETERNA
        '
        Me.cmdBrowseExeETERNA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseExeETERNA.Location = New System.Drawing.Point(577, 51)
        Me.cmdBrowseExeETERNA.Name = "cmdBrowseExeETERNA"
        Me.cmdBrowseExeETERNA.Size = New System.Drawing.Size(24, 25)
        Me.cmdBrowseExeETERNA.TabIndex = 42
        Me.cmdBrowseExeETERNA.Text = "..."
        Me.cmdBrowseExeETERNA.UseVisualStyleBackColor = True
        '
        'txtExeETERNA
        '
        Me.txtExeETERNA.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExeETERNA.Location = New System.Drawing.Point(5, 51)
        Me.txtExeETERNA.Name = "txtExeETERNA"
        Me.txtExeETERNA.Size = New System.Drawing.Size(572, 23)
        Me.txtExeETERNA.TabIndex = 40
        Me.txtExeETERNA.Text = "x64_et34-ana-v80-gnusim.exe"
        '
        'gbEtgtab
        '
        Me.gbEtgtab.AutoSize = True
        Me.gbEtgtab.Controls.Add(Me.Label16)
        Me.gbEtgtab.Controls.Add(Me.ChkfreiWaehlenEtgtabEXE)
        Me.gbEtgtab.Controls.Add(Me.Label17)
        Me.gbEtgtab.Controls.Add(Me.cbKompatibelEtgtab)
        Me.gbEtgtab.Controls.Add(Me.ChkETGTABkompatibilitaet)
        Me.gbEtgtab.Controls.Add(Me.ChkAblageETGTABdaten)
        Me.gbEtgtab.Controls.Add(Me.cmdBrowseExeEtgtab)
        Me.gbEtgtab.Controls.Add(Me.txtExeEtgtab)
        Me.gbEtgtab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbEtgtab.Location = New System.Drawing.Point(16, 671)
        Me.gbEtgtab.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.gbEtgtab.Name = "gbEtgtab"
        Me.gbEtgtab.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.gbEtgtab.Size = New System.Drawing.Size(605, 250)
        Me.gbEtgtab.TabIndex = 0
        Me.gbEtgtab.TabStop = False
        Me.gbEtgtab.Text = "ETGTAB"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(4, 173)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(370, 13)
        Me.Label16.TabIndex = 55
        Me.Label16.Text = "Empfehlung: Auswertung mit Kompatibilitätsmodus (Windows 95)"
        '
        'ChkfreiWaehlenEtgtabEXE
        '
        Me.ChkfreiWaehlenEtgtabEXE.AutoSize = True
        Me.ChkfreiWaehlenEtgtabEXE.Location = New System.Drawing.Point(3, 22)
        Me.ChkfreiWaehlenEtgtabEXE.Name = "ChkfreiWaehlenEtgtabEXE"
        Me.ChkfreiWaehlenEtgtabEXE.Size = New System.Drawing.Size(281, 17)
        Me.ChkfreiWaehlenEtgtabEXE.TabIndex = 37
        Me.ChkfreiWaehlenEtgtabEXE.Text = "Frei wählbarer Ablageort für die ETGTAB.exe"
        Me.ChkfreiWaehlenEtgtabEXE.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(4, 82)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(568, 46)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "Verzeichnis des Ablageort der ETGTAB.exe (Wichtig! Die Dateien ETCPOT.DAT, ETCPO" & _
    "T.UFT,  libgcc_s_dw2-1.dll, libgfortran-3.dll und libquadmath-0.dll müssen im se" & _
    "lben Verzeichnis wie ETGTAB.exe liegen) "
        '
        'cbKompatibelEtgtab
        '
        Me.cbKompatibelEtgtab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKompatibelEtgtab.FormattingEnabled = True
        Me.cbKompatibelEtgtab.Items.AddRange(New Object() {"Windows 95", "Windows 98 / Windows Me", "Windows XP (Service Pack 2)", "Windows XP (Service Pack 3) ", "Windows Vista", "Windows Vista (Service Pack 1)", "Windows Vista (Service Pack 2)", "Windows 7", "Windows 8"})
        Me.cbKompatibelEtgtab.Location = New System.Drawing.Point(362, 142)
        Me.cbKompatibelEtgtab.Name = "cbKompatibelEtgtab"
        Me.cbKompatibelEtgtab.Size = New System.Drawing.Size(212, 21)
        Me.cbKompatibelEtgtab.TabIndex = 35
        '
        'ChkETGTABkompatibilitaet
        '
        Me.ChkETGTABkompatibilitaet.AutoSize = True
        Me.ChkETGTABkompatibilitaet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkETGTABkompatibilitaet.Location = New System.Drawing.Point(3, 146)
        Me.ChkETGTABkompatibilitaet.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ChkETGTABkompatibilitaet.Name = "ChkETGTABkompatibilitaet"
        Me.ChkETGTABkompatibilitaet.Size = New System.Drawing.Size(293, 17)
        Me.ChkETGTABkompatibilitaet.TabIndex = 34
        Me.ChkETGTABkompatibilitaet.Text = "Programm im Kopatibilitätsmodus ausführen für:"
        Me.ChkETGTABkompatibilitaet.UseVisualStyleBackColor = True
        '
        'ChkAblageETGTABdaten
        '
        Me.ChkAblageETGTABdaten.AutoSize = True
        Me.ChkAblageETGTABdaten.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAblageETGTABdaten.Location = New System.Drawing.Point(3, 194)
        Me.ChkAblageETGTABdaten.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ChkAblageETGTABdaten.Name = "ChkAblageETGTABdaten"
        Me.ChkAblageETGTABdaten.Size = New System.Drawing.Size(408, 17)
        Me.ChkAblageETGTABdaten.TabIndex = 33
        Me.ChkAblageETGTABdaten.Text = "ETGTAB.exe in AppData\local\Temp  kopieren und dort ausführen "
        Me.ChkAblageETGTABdaten.UseVisualStyleBackColor = True
        '
        'cmdBrowseExeEtgtab
        '
        Me.cmdBrowseExeEtgtab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseExeEtgtab.Location = New System.Drawing.Point(575, 45)
        Me.cmdBrowseExeEtgtab.Name = "cmdBrowseExeEtgtab"
        Me.cmdBrowseExeEtgtab.Size = New System.Drawing.Size(24, 25)
        Me.cmdBrowseExeEtgtab.TabIndex = 32
        Me.cmdBrowseExeEtgtab.Text = "..."
        Me.cmdBrowseExeEtgtab.UseVisualStyleBackColor = True
        '
        'txtExeEtgtab
        '
        Me.txtExeEtgtab.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExeEtgtab.Location = New System.Drawing.Point(3, 45)
        Me.txtExeEtgtab.Name = "txtExeEtgtab"
        Me.txtExeEtgtab.Size = New System.Drawing.Size(571, 23)
        Me.txtExeEtgtab.TabIndex = 30
        Me.txtExeEtgtab.Text = "ETGTAB.exe"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(21, 1102)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(0, 13)
        Me.Label18.TabIndex = 41
        '
        'FrmOptionen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(645, 627)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.gbEtgtab)
        Me.Controls.Add(Me.gbEterna)
        Me.Controls.Add(Me.txtWMSDienst)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ChkUpdateprüfung)
        Me.Controls.Add(Me.cmdBrowseGrafik)
        Me.Controls.Add(Me.txtExeGrafik)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmdBrowseAfisdatei)
        Me.Controls.Add(Me.cmdBrowseTextdateien)
        Me.Controls.Add(Me.cmdStandard)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtGrafikRand)
        Me.Controls.Add(Me.txtZeilenRand)
        Me.Controls.Add(Me.txtZeilenBlatt)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtAfisdatei)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtGravimeterfaktor)
        Me.Controls.Add(Me.txtLuftdruckfaktor)
        Me.Controls.Add(Me.txtFreiluftgradiente)
        Me.Controls.Add(Me.txtExeTextdateien)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdBrowseExeMessdatendatei)
        Me.Controls.Add(Me.txtExeMessdatendatei)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmOptionen"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Galileo - Programmoptionen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbEterna.ResumeLayout(False)
        Me.gbEterna.PerformLayout()
        Me.gbEtgtab.ResumeLayout(False)
        Me.gbEtgtab.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtExeMessdatendatei As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseExeMessdatendatei As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtExeTextdateien As System.Windows.Forms.TextBox
    Friend WithEvents txtFreiluftgradiente As System.Windows.Forms.TextBox
    Friend WithEvents txtLuftdruckfaktor As System.Windows.Forms.TextBox
    Friend WithEvents txtGravimeterfaktor As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGezeitendllVersion As System.Windows.Forms.TextBox
    Friend WithEvents optGezeitenDll As System.Windows.Forms.RadioButton
    Friend WithEvents optGezeitenEtgtab As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAfisdatei As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtZeilenBlatt As System.Windows.Forms.TextBox
    Friend WithEvents txtZeilenRand As System.Windows.Forms.TextBox
    Friend WithEvents txtGrafikRand As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdStandard As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseTextdateien As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseAfisdatei As System.Windows.Forms.Button
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtExeGrafik As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseGrafik As System.Windows.Forms.Button
    Friend WithEvents ChkUpdateprüfung As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents optOhneGeraetedatei As System.Windows.Forms.RadioButton
    Friend WithEvents optMitGeraetedatei As System.Windows.Forms.RadioButton
    Friend WithEvents txtWMSDienst As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents optGezeitenETERNA As System.Windows.Forms.RadioButton
    Friend WithEvents gbEterna As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEternaEinstellungWiederherstellen As System.Windows.Forms.Button
    Friend WithEvents cmdEternaEinstelungen As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseExeETERNADateien As System.Windows.Forms.Button
    Friend WithEvents txtExeETERNADateien As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseExeETERNA As System.Windows.Forms.Button
    Friend WithEvents txtExeETERNA As System.Windows.Forms.TextBox
    Friend WithEvents gbEtgtab As System.Windows.Forms.GroupBox
    Friend WithEvents ChkETGTABkompatibilitaet As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAblageETGTABdaten As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBrowseExeEtgtab As System.Windows.Forms.Button
    Friend WithEvents txtExeEtgtab As System.Windows.Forms.TextBox
    Friend WithEvents cbKompatibelEterna As System.Windows.Forms.ComboBox
    Friend WithEvents ChkETERNAkompatibilitaet As System.Windows.Forms.CheckBox
    Friend WithEvents cbKompatibelEtgtab As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents folOpen As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ChkfreiWaehlenEternaEXE As System.Windows.Forms.CheckBox
    Friend WithEvents ChkfreiWaehlbarEternaDatei As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ChkfreiWaehlenEtgtabEXE As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label

End Class
