''' <summary>
''' Options dialog that writes every setting to the "Optionen" section through Ini.Write when Save
''' is pressed. It also checks three numeric fields when the user leaves them. CheckedChanged
''' handlers keep text boxes, browse buttons and combo boxes enabled only while their checkbox or
''' option allows them, and Load applies the same rules once when the form opens. For ETERNA,
''' EternaDateiVerzeichnisWaehlen works out which settings file the current controls point to, and
''' EternaStandardeinstellungen overwrites a file with a fixed default parameter set. The folder
''' browse and the restore button both call it, and the editor button reopens the resolved file and
''' forces three values back after editing.
''' </summary>
Public Class FrmOptionen

    ''' <summary>
    ''' Closes the form without calling Ini.Write, so control values changed since the last Save are
    ''' not written.
    ''' </summary>
    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each control's current content is written as it stands, with no trimming or range check. The
    ''' three numeric fields rely on their Leave handlers having already replaced non-numbers with
    ''' "0".
    ''' </summary>
    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Ini.Write("Optionen", "Freiluftgradiente", txtFreiluftgradiente.Text, "")
        Ini.Write("Optionen", "Luftdruckfaktor", txtLuftdruckfaktor.Text, "")
        Ini.Write("Optionen", "LCR Gravimeterfaktor", txtGravimeterfaktor.Text, "")

        ' The reduction flag is stored as "0" or "1". The other checkboxes below are stored with
        ' Boolean.ToString as "True" or "False", so code reading these keys has to expect both
        ' forms.
        If chkGezeitenreduktion.Checked = False Then Ini.Write("Optionen", "Gezeitenreduktion", "0", "")
        If chkGezeitenreduktion.Checked = True Then Ini.Write("Optionen", "Gezeitenreduktion", "1", "")

        Ini.Write("Optionen", "ETGTAB Ablageort", txtExeEtgtab.Text, "")
        Ini.Write("Optionen", "ETGTAB Kopieren", ChkAblageETGTABdaten.Checked.ToString, "")
        Ini.Write("Optionen", "Editor Textdaten", txtExeTextdateien.Text, "")

        ' Only the checked option writes the "Gezeitenberechnung" key, as "ETERNA", "ETGTAB" or
        ' "DLL". When none of the three is checked, no value is written for this key on this Save.
        If optGezeitenETERNA.Checked = True Then
            Ini.Write("Optionen", "Gezeitenberechnung", "ETERNA", "")
        End If
        If optGezeitenEtgtab.Checked = True Then Ini.Write("Optionen", "Gezeitenberechnung", "ETGTAB", "")
        If RadioButton2.Checked = True Then Ini.Write("Optionen", "Gezeitenberechnung", "DLL", "")

        Ini.Write("Optionen", "ETGTAB Kompatibilitaet", ChkETGTABkompatibilitaet.Checked.ToString, "")
        Ini.Write("Optionen", "ETERNA Kompatibilitaet", ChkETERNAkompatibilitaet.Checked.ToString, "")
        ' SelectedIndex is stored as a number, and a combo box with no selection is saved as "-1".
        ' A disabled combo box is still saved with whatever index it holds.
        Ini.Write("Optionen", "ETERNA Kompatibilitaetsmodus", cbKompatibelEterna.SelectedIndex.ToString, "")
        Ini.Write("Optionen", "ETGTAB Kompatibilitaetsmodus", cbKompatibelEtgtab.SelectedIndex.ToString, "")
        Ini.Write("Optionen", "ETERNA Ablageort", txtExeETERNA.Text, "")
        Ini.Write("Optionen", "ETERNA-Dateien Ablageort", txtExeETERNADateien.Text, "")
        Ini.Write("Optionen", "ETERNA Waehlbar EXE", ChkfreiWaehlenEternaEXE.Checked.ToString, "")
        Ini.Write("Optionen", "ETGTAB Waehlbar EXE", ChkfreiWaehlenEtgtabEXE.Checked.ToString, "")
        Ini.Write("Optionen", "ETERNA Waehlbar Datei", ChkfreiWaehlbarEternaDatei.Checked.ToString, "")
    End Sub

    ''' <summary>
    ''' Empty handler: the reduction checkbox enables or disables nothing else, and its state is
    ''' only read by Save.
    ''' </summary>
    Private Sub chkGezeitenreduktion_CheckedChanged(sender As Object, e As EventArgs) Handles chkGezeitenreduktion.CheckedChanged

    End Sub

    Private Sub cmdBrowseExeEtgtab_Click(sender As Object, e As EventArgs) Handles cmdBrowseExeEtgtab.Click
        ' Setting FileName to "*.exe" pre-fills the dialog's name box with that pattern. On Cancel
        ' the text box keeps its previous path.
        diaOpen.FileName = "*.exe"
        If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtExeEtgtab.Text = diaOpen.FileName
        End If
    End Sub

    ''' <summary>
    ''' Double.TryParse here uses the current culture and accepts thousands separators. Under a
    ''' culture with a decimal point, "9,81" parses as 981, and under one with a decimal comma,
    ''' "9.81" does. Both pass this check without a message.
    ''' </summary>
    Private Sub txtFreiluftgradiente_Leave(sender As Object, e As EventArgs) Handles txtFreiluftgradiente.Leave
        'Überprüfung ob Eingabe sauber
        Dim wert As Double = 0
        If Double.TryParse(txtFreiluftgradiente.Text, wert) = False Then
            MessageBox.Show("Der angegebene Wert ist nicht nummerisch.")
            ' The Integer 0 is converted to the text "0", so a value such as "abc" shows the
            ' message, becomes "0", and Save then stores "0".
            txtFreiluftgradiente.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Same check as for the first field: a value that does not parse is reset to "0" after the
    ''' message.
    ''' </summary>
    Private Sub txtLuftdruckfaktor_Leave(sender As Object, e As EventArgs) Handles txtLuftdruckfaktor.Leave
        'Überprüfung ob Eingabe sauber
        Dim wert As Double = 0
        If Double.TryParse(txtLuftdruckfaktor.Text, wert) = False Then
            MessageBox.Show("Der angegebene Wert ist nicht nummerisch.")
            txtLuftdruckfaktor.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Same check again for the gravimeter factor; a value that does not parse becomes "0".
    ''' </summary>
    Private Sub txtGravimeterfaktor_Leave(sender As Object, e As EventArgs) Handles txtGravimeterfaktor.Leave
        'Überprüfung ob Eingabe sauber
        Dim wert As Double = 0
        If Double.TryParse(txtGravimeterfaktor.Text, wert) = False Then
            MessageBox.Show("Der angegebene Wert ist nicht nummerisch.")
            txtGravimeterfaktor.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when this option is checked and when it is unchecked, so the
    ''' handler also runs when ETERNA loses the selection. The ElseIf and Else branches then set the
    ''' state from whichever other option is checked.
    ''' </summary>
    Private Sub optGezeitenETERNA_CheckedChanged(sender As Object, e As EventArgs) Handles optGezeitenETERNA.CheckedChanged
        If optGezeitenETERNA.Checked = True Then
            gbEterna.Enabled = True
            gbEtgtab.Enabled = False
            ' The combo box follows the compatibility checkbox here as well. Returning to ETERNA
            ' therefore restores the same enabled state that
            ' ChkETERNAkompatibilitaet_CheckedChanged would give.
            If ChkETERNAkompatibilitaet.Checked = True Then
                cbKompatibelEterna.Enabled = True
            Else
                cbKompatibelEterna.Enabled = False
            End If
        ElseIf optGezeitenEtgtab.Checked = True Then
            gbEterna.Enabled = False
            gbEtgtab.Enabled = True
            If ChkETGTABkompatibilitaet.Checked = True Then
                cbKompatibelEtgtab.Enabled = True
            Else
                cbKompatibelEtgtab.Enabled = False
            End If
        Else
            ' Neither ETERNA nor ETGTAB is selected, for example with the "DLL" option, so both
            ' groups and both compatibility combo boxes are switched off.
            gbEterna.Enabled = False
            gbEtgtab.Enabled = False
            cbKompatibelEtgtab.Enabled = False
            cbKompatibelEterna.Enabled = False
        End If
    End Sub

    Private Sub cmdBrowseExeETERNA_Click(sender As Object, e As EventArgs) Handles cmdBrowseExeETERNA.Click
        ' Same pattern as the ETGTAB browse: "*.exe" pre-filled, and the path is taken only on OK.
        diaOpen.FileName = "*.exe"
        If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtExeETERNA.Text = diaOpen.FileName
        End If
    End Sub

    Private Sub ChkETERNAkompatibilitaet_CheckedChanged(sender As Object, e As EventArgs) Handles ChkETERNAkompatibilitaet.CheckedChanged
        ' The combo box is usable only while compatibility is checked. Its SelectedIndex is still
        ' saved when it is disabled.
        If ChkETERNAkompatibilitaet.Checked = True Then
            cbKompatibelEterna.Enabled = True
        Else
            cbKompatibelEterna.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Resolves the settings file from the current controls, which may create folders. It then
    ''' opens the file in the editor, waits, and finally forces three keys back to fixed values.
    ''' </summary>
    Private Sub cmdEternaEinstelungen_Click(sender As Object, e As EventArgs) Handles cmdEternaEinstelungen.Click
        'Einstellungsdatei der ETERNA
        Dim eternaPfad As String = EternaDateiVerzeichnisWaehlen()

        'Textdatei im externen Editor öffnen
        Dim proc As Process = New Process()
        Try
            ' The editor path is taken as typed. If Start cannot run it, it throws, and the Catch
            ' below reports the error.
            proc.StartInfo.FileName = txtExeTextdateien.Text
            ' The editor is another program: it gets the path with this system's separators.
            proc.StartInfo.Arguments = eternaPfad.Replace("\"c, IO.Path.DirectorySeparatorChar)
            ' The INI path is passed as the only argument without surrounding quotes.
            proc.Start()
            ' WaitForExit blocks the form's thread until the editor is closed, so the file is read
            ' only after the user's edits are on disk. Without the wait, the rewrite below could
            ' run while the editor still has the file open.
            proc.WaitForExit()

            'Übernahme textdatei even SAMPLERATE, PREDICSPAN und ET34ANAVMN
            Dim zeilen As List(Of String) = System.IO.File.ReadAllLines(eternaPfad).ToList

            ' A line matches only if it starts with the key exactly, with no leading spaces or
            ' "#". The whole matched line is replaced, so its trailing "# : ..." comment is
            ' dropped. For example, "SAMPLERATE=     600        # : sampling interval in seconds"
            ' becomes "SAMPLERATE= 600". The values 600, 144 and 2 equal the defaults written by
            ' EternaStandardeinstellungen, so any edit the user made to these three keys is
            ' undone. All other lines are kept unchanged.
            For i As Integer = 0 To zeilen.Count - 1
                If zeilen(i).StartsWith("SAMPLERATE=") Then
                    zeilen(i) = "SAMPLERATE= 600"
                ElseIf zeilen(i).StartsWith("PREDICSPAN=") Then
                    zeilen(i) = "PREDICSPAN=  144"
                ElseIf zeilen(i).StartsWith("ET34ANAVMN=") Then
                    zeilen(i) = "ET34ANAVMN=  2"
                End If
            Next

            ' WriteAllLines replaces the whole file with the adjusted lines, keeping their order.
            IO.File.WriteAllLines(eternaPfad, zeilen)
        Catch ex As Exception
            ' This Catch also covers reading and writing the settings file, but the message always
            ' names the editor path.
            MessageBox.Show("Fehler beim Start des Editors '" & txtExeTextdateien.Text & "': " & ex.Message)
        End Try

    End Sub

    Private Sub cmdBrowseTextdateien_Click(sender As Object, e As EventArgs) Handles cmdBrowseTextdateien.Click
        ' Picks the editor executable that the ETERNA settings button starts; the path is taken
        ' only on OK.
        diaOpen.FileName = "*.exe"
        If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtExeTextdateien.Text = diaOpen.FileName
        End If
    End Sub

    Private Sub cmdBrowseExeETERNADateien_Click(sender As Object, e As EventArgs) Handles cmdBrowseExeETERNADateien.Click
        'Einstellungsdatei der ETERNA
        folOpen.SelectedPath = "C:\"
        If folOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim selDirectory As String = folOpen.SelectedPath
            Dim pfad As String = ""

            'Standardverzeichnis der ETERNA
            If IO.Directory.Exists(selDirectory) = False Then
                ' CreateDirectory creates any missing parent folders as well, so the write below
                ' has an existing target folder.
                IO.Directory.CreateDirectory(selDirectory)
            End If

            ' The file name joins all path segments after the drive with "-". Example:
            ' "D:\data\tides\run1" splits to D:, data, tides, run1; the loop gives "tides\run1\",
            ' which becomes "-tides-run1", and iniPfad is
            ' "D:\data\tides\run1\data-tides-run1.INI". A folder one level below the drive, such as
            ' "D:\data", leaves pfad empty and gives "D:\data\data.INI".
            Dim splitPfad() As String = selDirectory.Split("\"c, "/"c)
            Dim iniPfad As String
            For i As Integer = 2 To splitPfad.Length - 1
                pfad &= splitPfad(i) & "\"
            Next
            ' Replace swaps each "\" for "-" one for one, so the length is unchanged. Substring(0,
            ' pfad.Length - 1) then drops exactly the trailing "-" left by the last segment.
            If pfad <> "" Then pfad = "-" & pfad.Replace("\", "-").Substring(0, pfad.Length - 1)

            iniPfad = selDirectory & "\" & splitPfad(1) & pfad & ".INI"

            ' StreamWriter opened on a path creates or overwrites the file, so choosing a folder
            ' that already holds this INI replaces its contents with the defaults.
            EternaStandardeinstellungen(iniPfad)

            ' The text box is updated even if writing the defaults failed.
            ' EternaStandardeinstellungen shows its own error message and does not pass the
            ' exception on.
            txtExeETERNADateien.Text = selDirectory
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the file that the current control values point to, using the same path rule as
    ''' the editor button. Values not yet saved still count, because the path is computed from the
    ''' controls rather than from the stored settings.
    ''' </summary>
    Private Sub cmdEternaEinstellungWiederherstellen_Click(sender As Object, e As EventArgs) Handles cmdEternaEinstellungWiederherstellen.Click
        'Einstellungsdatei der ETERNA
        EternaStandardeinstellungen(EternaDateiVerzeichnisWaehlen())
    End Sub

    Private Sub ChkETGTABkompatibilitaet_CheckedChanged(sender As Object, e As EventArgs) Handles ChkETGTABkompatibilitaet.CheckedChanged
        ' Same pattern as the ETERNA checkbox: the ETGTAB mode combo box is usable only while
        ' compatibility is checked.
        If ChkETGTABkompatibilitaet.Checked = True Then
            cbKompatibelEtgtab.Enabled = True
        Else
            cbKompatibelEtgtab.Enabled = False
        End If
    End Sub

#Region "ETERNA"

    ''' <summary>
    ''' Returns the full INI path used by the ETERNA buttons, derived only from current control
    ''' values. First it decides the ETERNA program folder, then whether the settings file lies in a
    ''' user-chosen folder or in a fixed subtree of that program folder.
    ''' </summary>
    Private Function EternaDateiVerzeichnisWaehlen() As String
        'Standardverzeichnis der ETERNA
        Dim Eternapfad As String = txtExeETERNA.Text
        ' The application's own folder plus "\et34-x-v80-gnusim" is used when the exe box is
        ' empty, when it holds exactly that default file name (compared in lower case), or when
        ' free choice is off. Otherwise the folder of the chosen exe is used.
        If txtExeETERNA.Text.ToLower = "x64_et34-ana-v80-gnusim.exe" Or txtExeETERNA.Text = "" Or ChkfreiWaehlenEternaEXE.Checked = False Then
            Eternapfad = IO.Path.GetDirectoryName(Application.ExecutablePath)
            Eternapfad &= "\et34-x-v80-gnusim"

        Else
            Eternapfad = IO.Path.GetDirectoryName(Eternapfad)
        End If

        Dim pfadEternaDateien As String = ""
        Dim dateienPfad As String = txtExeETERNADateien.Text
        ' The user folder is used only when its text is non-empty and the free-choice checkbox is
        ' checked. Otherwise the fixed subtree below Eternapfad is used.
        If dateienPfad <> "" And ChkfreiWaehlbarEternaDatei.Checked = True Then
            Dim pfad As String = ""
            ' CreateDirectory does nothing if the folder already exists; otherwise it builds the
            ' whole path so the INI can be written there.
            If IO.File.Exists(dateienPfad) = False Then IO.Directory.CreateDirectory(dateienPfad)
            Dim teil() As String = dateienPfad.Split("\"c, "/"c)
            For i As Integer = 2 To teil.Length - 1
                pfad = pfad & teil(i) & "\"
            Next
            ' Same naming rule as in cmdBrowseExeETERNADateien_Click.
            If pfad <> "" Then pfad = "-" & pfad.Replace("\", "-").Substring(0, pfad.Length - 1)

            ' The file lies directly in the chosen folder. For example, "E:\eterna" gives teil(1)
            ' = "eterna" and an empty pfad, so the path is "E:\eterna\eterna.INI".
            pfadEternaDateien = dateienPfad & "\" & teil(1) & pfad & ".INI"
        Else
            ' The whole default folder chain is created on first use, so the returned path always
            ' has an existing parent folder.
            If IO.Directory.Exists(Eternapfad & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm") = False Then
                IO.Directory.CreateDirectory(Eternapfad & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm")
            End If

            ' The fixed file name is the last four folder names of this path joined with "-".
            pfadEternaDateien = Eternapfad & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm\Auswertung-PRED-600-etm.INI"
        End If
        Return pfadEternaDateien
    End Function

    ''' <summary>
    ''' Writes the complete default parameter set to pfad, replacing any existing content. Any
    ''' exception, such as a missing folder or denied access, is shown in a message box and not
    ''' rethrown, so callers carry on afterwards.
    ''' </summary>
    Private Sub EternaStandardeinstellungen(ByVal pfad As String)
        Try
            ' Using disposes the writer even when a write throws, which releases the file handle
            ' before the Catch shows its message.
            Using AusgabeDatei As New IO.StreamWriter(pfad)
                AusgabeDatei.WriteLine("# This file *.INI is containing the control parameters for program")
                AusgabeDatei.WriteLine("# ETERNA-x")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!")
                AusgabeDatei.WriteLine("# ! NOTE: Data lines have to start with parameter names.      !")
                AusgabeDatei.WriteLine("# !       Additional comments may follow after a #-character  !")
                AusgabeDatei.WriteLine("# !       Comment lines start with an '#' too, it may appear  !")
                AusgabeDatei.WriteLine("# !       at any position in this file. Completely blanc      !")
                AusgabeDatei.WriteLine("# !       lines are allowed as well.                          !")
                AusgabeDatei.WriteLine("# !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 1. Station and observation parameters")
                AusgabeDatei.WriteLine("# =====================================")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 1.1 Station description")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("TEXTHEADER=Research Initiative for Tidal Analysis (RITA) Surin Thailand")
                AusgabeDatei.WriteLine("TEXTHEADER=")
                AusgabeDatei.WriteLine("TEXTHEADER=")
                AusgabeDatei.WriteLine("TEXTHEADER=Prediction mode")
                AusgabeDatei.WriteLine("TEXTHEADER=")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 1.2 Station location and time of analysis")
                AusgabeDatei.WriteLine("#")

                'Station location and time of analysis
                Dim latitude As String
                ' Format follows the current culture, so under a decimal-comma culture it gives "
                ' 0,0000". Replace turns that into "  0.0000", so the file always uses a decimal
                ' point. The same variable is reused for longitude and elevation, and all three
                ' are written as zero.
                latitude = Replace((Format(0.0, "  0.0000")), ",", ".")
                AusgabeDatei.WriteLine("STATLATITU=  " & latitude & "    # : stations latitude  in degree")

                latitude = Replace((Format(0.0, "  0.0000")), ",", ".")
                AusgabeDatei.WriteLine("STATLONITU=  " & latitude & "    # : stations longitude in degree")

                latitude = Replace((Format(0.0, "   0.000")), ",", ".")
                AusgabeDatei.WriteLine("STATELEVAT=   " & latitude & "    # : stations elevation in meter") 'Meereshöhe

                AusgabeDatei.WriteLine("STATGRAVIT=       0.       # : stations gravity in m/s**2")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("INITIALEPO= 2026   01   01  # : initial epoch in year, month, day; hour is set = 0")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 1.3 Instrument/prediction and record specifics")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("SENSORNAME=PREDICT         #earth tide sensor name")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("STATAZIMUT=      0.        # : stations azimuth in degree from north")
                AusgabeDatei.WriteLine("#")
                ' With SAMPLERATE 600 and PREDICSPAN 144, the span is 144 × 600 s = 86,400 s,
                ' which is 24 hours of predicted values. The editor button forces these two values
                ' back after each edit.
                AusgabeDatei.WriteLine("SAMPLERATE=     600        # : sampling interval in seconds")
                AusgabeDatei.WriteLine("PREDICSPAN=   144          # : Only for PREDICT option:number of predicted values in samples, specified by parameter ""SAMPLERATE""")
                AusgabeDatei.WriteLine("#RANDOMSIGN=     5.D+00     # : RMSE of test random process in signal units : only for prediction mode purposes")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 2. Tidal potential and force parameters")
                AusgabeDatei.WriteLine("#========================================")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("COMMDATDIR=..\commdat-V80\ # : Commdat-Dir : Directory for TGP- and astronm. Tables")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("MODELEARTH=      2         # : Earth model : :=-2: rigid Earth(new); =-1: WDZ(old); =0: WDZ(new); =1: DDW-H; =2: DDW-Nhi")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("TIDALCOMPO=      0         # : tidal components -1 - 9; TCI:  'GRA','TIX','TIY','TIA','VDZ','HDX','HDY','HDA','VSZ','HSX','HSY','HSA',")
                AusgabeDatei.WriteLine("#                                                             'ASN','SSN','VSN','OTZ'")
                AusgabeDatei.WriteLine("TILTDIMENS=      0         # : dimension code for tilt : 0= input mas , output mas")
                AusgabeDatei.WriteLine("#                              1 input nrad output nrad; 2 input mas  output nrad ; 3 input nrad output mas")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("TIDALPOTEN=      7         # : POTENTIAL DEVELOPMENT (4=Tamura,7=Wenzel,8=Kudryavtsev)")
                AusgabeDatei.WriteLine("V1POTTREAT=      1         # : = 0: V1-> V3 , =1 -> Delta = 1")
                AusgabeDatei.WriteLine("PHASEUPDIN=     24         # : update interval for the theoretical angular velocities and phases")
                AusgabeDatei.WriteLine("ETSEQCHECK=      0         # : = 0 : the modelled tidal wave groups must completely cover the frequency range given by the TGP;")
                AusgabeDatei.WriteLine("#                               =1 : modelling of single wave groups like NL+ADCONST is allowed also for tidal wave groups.")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 3. Analysis parameters")
                AusgabeDatei.WriteLine("# ======================")
                AusgabeDatei.WriteLine("#")
                ' Processing mode 2, which the line's own comment names PREDICTION mode, is also
                ' forced back by the editor button.
                AusgabeDatei.WriteLine("ET34ANAVMN=      2         # : Processing mode : Analyze mode = 1 , PREDICTION mode  = 2.")
                AusgabeDatei.WriteLine("ETPARAMODE=      0         # : Tidal parameters:    Analysis                    =0 : parameters derived from least squares analysis")
                AusgabeDatei.WriteLine("#                                                                               =1 : parameters derived from Earth model specified")
                AusgabeDatei.WriteLine("#                                                                               =2 : 2 + ocean load supplements")
                AusgabeDatei.WriteLine("#                                                   Predict                     =0 : Predict ->EM tide")
                AusgabeDatei.WriteLine("#                                                                               =1 : Predict ->EM tide + ocean load supplements")
                AusgabeDatei.WriteLine("#                                                                               =2 : Predict -> parameters of a previous analysis")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 4. Presentation parameters")
                AusgabeDatei.WriteLine("#===========================")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("CRERESFILE=      2         # : =0->no action, =1-> all files *.res,*.par,*.far are created; single files 2 = *.res, 3= *.par,4= *.far")
                AusgabeDatei.WriteLine("#                                             =2 in predict mode : *.prd")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("PREDASTSIG=      1         # : Only for PREDICT option : = 0 -> Pole tide, dpt and LOD channels as regression input signals")
                AusgabeDatei.WriteLine("#                                                      : = 1 -> Pole tide and LOD channel for an elastic Earth (POLTIDECOR,LODTIDECOR)")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("PRINTDEVEL=      1         # : tidal dev.: = 0 -> no action; =1 -> only waves with Darwin symbols,= 2 -> complete development;")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("PRINTBYTES=   0000  0000   # : 1,2 = print,  0=no print:    1.pred.values,")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 5. Tidal LP-signal  parameters")
                AusgabeDatei.WriteLine("# ==============================")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 6. Tidal wave group parameters")
                AusgabeDatei.WriteLine("#===============================")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 6.1 TGP- wave groups")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# long periodic")
                AusgabeDatei.WriteLine("#")
                ' The first two numbers of each WAVEGROUPI line continue from the previous line
                ' (.000001, then .000002). ETSEQCHECK=0 above states in the file's own text that
                ' the groups must cover the range completely, so changing one line's end value
                ' also means changing the next line's start value.
                AusgabeDatei.WriteLine("WAVEGROUPI=  0.000000  0.000001  1.000000   .000000 M0S0       00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .000002   .004067  1.000000   .000000 Sa         00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .004068   .006600  1.000000   .000000 Ssa        00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .006601   .019600  1.000000   .000000 Sta        00000#")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# Monthly")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .019601   .035200  1.000000   .000000 Msm        00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .035201   .051333  1.000000   .000000 Mm         00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .051334   .069242  1.000000   .000000 Msf        00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .069243   .089333  1.000000   .000000 Mf         00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .089334   .105580  1.000000   .000000 Mstm       00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .105581   .122801  1.000000   .000000 Mtm        00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .122802   .144490  1.000000   .000000 MSqm       00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .144491   .160000  1.000000   .000000 Mqm        00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .160001   .400000  1.000000   .000000 SKNM0      00000#")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# Diurnal")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .580000   .791600  1.000000   .000000 SGM2Q1     02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .791601   .810000  1.000000   .000000 2SGM1      02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .810001   .821300  1.000000   .000000 3Q1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .821301   .842147  1.000000   .000000 SGMQ1      02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .842148   .860500  1.000000   .000000 2Q1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .860501   .863000  1.000000   .000000 SGM1       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .863001   .878675  1.000000   .000000 SGMb1      02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .878676   .895000  1.000000   .000000 Q1         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .895001   .896800  1.000000   .000000 Qb1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .896801   .899000  1.000000   .000000 RO1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .899001   .915000  1.000000   .000000 ROb1       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .915001   .928315  1.000000   .000000 Oa1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .928316   .931000  1.000000   .000000 O1         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .931001   .933200  1.000000   .000000 Ob1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .933201   .947991  1.000000   .000000 TAU1       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .947992   .964460  1.000000   .000000 NTAU1      02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .964461   .966853  1.000000   .000000 NO1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .966854   .971667  1.000000   .000000 CHI1       02000#")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .971668   .996933  1.000000   .000000 PI1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .996934   .998631  1.000000   .000000 P1         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=   .998632  1.002333  1.000000   .000000 S1         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.002334  1.004200  1.000000   .000000 K1         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.004201  1.006845  1.000000   .000000 PSI1       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.006846  1.023622  1.000000   .000000 PHI1       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.023623  1.035379  1.000000   .000000 TET1       02000#")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.035380  1.055000  1.000000   .000000 J1         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.055001  1.075633  1.000000   .000000 SO1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.075634  1.086000  1.000000   .000000 OO1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.086001  1.112600  1.000000   .000000 NU1        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.112601  1.470243  1.000000   .000000 2(KM)P1    02000#")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# Semi-diurnal")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.470244  1.808000  1.000000   .000000 2EPS2      02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.808001  1.824458  1.000000   .000000 3N2        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.824459  1.845944  1.000000   .000000 EPS2       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.845945  1.863026  1.000000   .000000 2N2        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.863027  1.880264  1.000000   .000000 MUE2       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.880265  1.897351  1.000000   .000000 N2         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.897352  1.899500  1.000000   .000000 Nb2        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.899501  1.902300  1.000000   .000000 NUE2       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.902301  1.915114  1.000000   .000000 NUEb2      02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.915115  1.928402  1.000000   .000000 GAM2       02000#")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.928403  1.930667  1.000000   .000000 ALF2       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.930668  1.933790  1.000000   .000000 M2         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.933791  1.936152  1.000000   .000000 BET2       02000#")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.936153  1.950419  1.000000   .000000 DEL2       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.950420  1.964767  1.000000   .000000 LAM2       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.964768  1.984282  1.000000   .000000 L2         02000#")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.984283  1.995500  1.000000   .000000 2T2        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.995501  1.998996  1.000000   .000000 T2         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  1.998997  2.001678  1.000000   .000000 S2         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.001679  2.004380  1.000000   .000000 R2         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.004381  2.005800  1.000000   .000000 K2         02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.005801  2.010635  1.000000   .000000 Kb2        02000#")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.010636  2.022488  1.000000   .000000 KPHI2      02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.022489  2.038400  1.000000   .000000 ZETA2      02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.038401  2.056000  1.000000   .000000 ETA2       02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.056001  2.075800  1.000000   .000000 2S2        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.075801  2.092667  1.000000   .000000 2K2        02000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.092668  2.396000  1.000000   .000000 2KN2       02000#")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("# Ter-diurnal")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.58      2.826600  1.000000   .000000 M2N3       00200#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.826601  2.850000  1.000000   .000000 MMUE3      00200#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.850001  2.864300  1.000000   .000000 MN3        00200#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.864301  2.880000  1.000000   .000000 MNUE3      00200#")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.880001  2.915496  1.000000   .000000 M3         00200#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.915497  2.953157  1.000000   .000000 ML3        00200#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  2.953158  3.34      1.000000   .000000 MK3        00200#")
                AusgabeDatei.WriteLine("")
                AusgabeDatei.WriteLine("# Quad-diurnal")
                AusgabeDatei.WriteLine("WAVEGROUPI=  3.62      3.848756  1.000000   .000000 MN4        00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  3.848757  3.910000  1.000000   .000000 M4         00000#")
                AusgabeDatei.WriteLine("WAVEGROUPI=  3.910001  4.230000  1.000000   .000000 MK4        00000#")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 1   1/5  -diurnal (check potential development first)")
                AusgabeDatei.WriteLine("WAVEGROUPI=  4.68      5.09      1.000000   .000000 M5         00000#")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 1   1/6  -diurnal (check potential development first)")
                AusgabeDatei.WriteLine("WAVEGROUPI=  5.75      5.80      1.000000   .000000 M6         00000#")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 8. Regression channels parameters")
                AusgabeDatei.WriteLine("#==================================")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 8.1 Meteorological channels as external ones")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("# 8.2 astronomical channels as internal ones")
                AusgabeDatei.WriteLine("#")
                ' The second argument "" makes WriteLine treat the first string as a composite
                ' format string. It contains no braces, so the line is written unchanged, and each
                ' doubled quote inside the literal becomes one quote.
                AusgabeDatei.WriteLine("ETPOLUT1DS=      0        # : =0 -> ETPOLUT1-data from ""IERS EOP PC Observatoire de Paris"",", "")
                AusgabeDatei.WriteLine("#                             =1                  from ""The United States Naval Observatory (USNO) Washington""")
                AusgabeDatei.WriteLine("POLTIDEREG=      1        # : =-1 -> no action,=0 -> Pole tide reduction,=1->Pole tide regression")
                AusgabeDatei.WriteLine("POLTIDECOR=    1.16       # : Pole tide reductions ampl.fac")
                AusgabeDatei.WriteLine("LODTIDEREG=      1        # : =-1 -> no action, =0 -> LOD reduction,=1->LOD tide regression")
                AusgabeDatei.WriteLine("LODTIDECOR=    1.16       # : LOD tide reductions ampl.fac")
                AusgabeDatei.WriteLine("PLODINTERP=      0        # : Pole tide, LOD interpolation: 0 = cubic splines, 1 = Lagrange")
                AusgabeDatei.WriteLine("#")
                AusgabeDatei.WriteLine("#EOF")
                ' Closing before the message flushes everything to disk, so the file is complete
                ' when the success message appears. The later Dispose from Using does nothing more
                ' to the closed writer.
                AusgabeDatei.Close()
                ' Reached only if every line was written, so this message appears only after a
                ' full write.
                MessageBox.Show("Standardeinstellungen hergestellt")
            End Using
        Catch ex As Exception
            MessageBox.Show("Fehler beim Wiederherstellen der Standardeinstellungen: " & ex.Message)
        End Try

    End Sub

    Private Sub ChkfreiWaehlenEternaEXE_CheckedChanged(sender As Object, e As EventArgs) Handles ChkfreiWaehlenEternaEXE.CheckedChanged
        ' When free choice is off, the stored ETERNA exe path is still saved by Save, but
        ' EternaDateiVerzeichnisWaehlen ignores it and uses the application folder.
        If ChkfreiWaehlenEternaEXE.Checked = True Then
            txtExeETERNA.Enabled = True
            cmdBrowseExeETERNA.Enabled = True
        Else
            txtExeETERNA.Enabled = False
            cmdBrowseExeETERNA.Enabled = False
        End If
    End Sub

    Private Sub ChkfreiWaehlbarEternaDatei_CheckedChanged(sender As Object, e As EventArgs) Handles ChkfreiWaehlbarEternaDatei.CheckedChanged
        ' When this is off, EternaDateiVerzeichnisWaehlen ignores txtExeETERNADateien and uses the
        ' fixed subtree, even if the box still holds a folder.
        If ChkfreiWaehlbarEternaDatei.Checked = True Then
            txtExeETERNADateien.Enabled = True
            cmdBrowseExeETERNADateien.Enabled = True
        Else
            txtExeETERNADateien.Enabled = False
            cmdBrowseExeETERNADateien.Enabled = False
        End If
    End Sub

    Private Sub ChkfreiWaehlenEtgtabEXE_CheckedChanged(sender As Object, e As EventArgs) Handles ChkfreiWaehlenEtgtabEXE.CheckedChanged
        ' Same enable rule for the ETGTAB exe box and its browse button; Save still writes the
        ' box's text when it is disabled.
        If ChkfreiWaehlenEtgtabEXE.Checked = True Then
            txtExeEtgtab.Enabled = True
            cmdBrowseExeEtgtab.Enabled = True
        Else
            txtExeEtgtab.Enabled = False
            cmdBrowseExeEtgtab.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the same enable rules as the three CheckedChanged handlers, so the boxes and buttons
    ''' match their checkboxes when the form opens. The handlers only react to later changes. The
    ''' option groups and compatibility combo boxes are not set here.
    ''' </summary>
    Private Sub FrmOptionen_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Eingabefeld ETERNA-Dateien
        If ChkfreiWaehlbarEternaDatei.Checked = True Then
            txtExeETERNADateien.Enabled = True
            cmdBrowseExeETERNADateien.Enabled = True
        Else
            txtExeETERNADateien.Enabled = False
            cmdBrowseExeETERNADateien.Enabled = False
        End If

        'Eingabefeld ETERNA-EXE
        If ChkfreiWaehlenEternaEXE.Checked = True Then
            txtExeETERNA.Enabled = True
            cmdBrowseExeETERNA.Enabled = True
        Else
            txtExeETERNA.Enabled = False
            cmdBrowseExeETERNA.Enabled = False
        End If

        'Eingabefeld ETGTAB-EXE
        If ChkfreiWaehlenEtgtabEXE.Checked = True Then
            txtExeEtgtab.Enabled = True
            cmdBrowseExeEtgtab.Enabled = True
        Else
            txtExeEtgtab.Enabled = False
            cmdBrowseExeEtgtab.Enabled = False
        End If
    End Sub

#End Region


End Class
