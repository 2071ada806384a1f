' Edits the program settings kept in the "Optionen" section of the shared Ini store, and manages a
' tide-model control file in INI form. ReadOptionen copies every stored value into the form's
' controls and SaveOptionen writes them back. Only the OK button saves, so changes made by the
' Standard button or by hand stay in the controls until then. The CheckedChanged handlers keep
' text boxes, browse buttons, group boxes and combo boxes enabled to match their check boxes and
' radio buttons, and one of them also switches controls on the main form.
' EternaDateiVerzeichnisWaehlen works out where the control file lives,
' EternaStandardeinstellungen writes its default contents there, and cmdEternaEinstelungen_Click
' lets the user edit it in the configured text editor.
Imports System.IO

Public Class FrmOptionen

    ''' <summary>
    ''' Reading must come first, because the enable rules below test the controls that ReadOptionen
    ''' has just filled. Assigning Checked raises CheckedChanged only when the value really changes,
    ''' so a stored value equal to the designer's starting value fires no handler. The blocks below
    ''' repeat the handlers' logic so that the controls are also right in that case. Unlike
    ''' optOhneGeraetedatei_CheckedChanged, the first block sets only Label12 and leaves the main
    ''' form's controls as they are.
    ''' </summary>
    Private Sub FrmOptionen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReadOptionen()

        If optOhneGeraetedatei.Checked = True Then
            Label12.Visible = True
        Else
            Label12.Visible = False
        End If

        ' Each pair of path text box and browse button can be used only while its "free choice"
        ' check box is ticked. When the box is unticked, the stored path stays in the text box but
        ' cannot be edited.
        If ChkfreiWaehlbarEternaDatei.Checked = True Then
            txtExeETERNADateien.Enabled = True
            cmdBrowseExeETERNADateien.Enabled = True
        Else
            txtExeETERNADateien.Enabled = False
            cmdBrowseExeETERNADateien.Enabled = False
        End If

        If ChkfreiWaehlenEternaEXE.Checked = True Then
            txtExeETERNA.Enabled = True
            cmdBrowseExeETERNA.Enabled = True
        Else
            txtExeETERNA.Enabled = False
            cmdBrowseExeETERNA.Enabled = False
        End If

        If ChkfreiWaehlenEtgtabEXE.Checked = True Then
            txtExeEtgtab.Enabled = True
            cmdBrowseExeEtgtab.Enabled = True
        Else
            txtExeEtgtab.Enabled = False
            cmdBrowseExeEtgtab.Enabled = False
        End If
    End Sub

#Region "Verwaltung"

    ''' <summary>
    ''' Copies each stored value into its control under section "Optionen". The third argument of
    ''' each Ini.Read call matches the value CmdVorgabe_Click puts into the same control, where that
    ''' handler sets one. The text editor is the exception: here it is given with a full path.
    ''' Setting Checked or SelectedIndex here fires the controls' change handlers whenever the value
    ''' differs from the current state. Reading therefore also updates enabling and the main form's
    ''' device-file controls.
    ''' </summary>
    Public Sub ReadOptionen()
        txtExeMessdatendatei.Text = Ini.Read("Optionen", "Editor Messdaten", "GalileoED.exe", "")
        txtExeTextdateien.Text = Ini.Read("Optionen", "Editor Textdaten", "c:\windows\notepad.exe", "")
        txtExeGrafik.Text = Ini.Read("Optionen", "Editor Grafik", "", "")
        ' Decimal values are kept as text with a comma separator and passed through unchanged in
        ' both directions. They are checked only by the Leave handlers, which parse with the
        ' current culture.
        txtFreiluftgradiente.Text = Ini.Read("Optionen", "Freiluftgradiente", "-0,3087", "")
        txtLuftdruckfaktor.Text = Ini.Read("Optionen", "Luftdruckfaktor", "0,3", "")
        txtGravimeterfaktor.Text = Ini.Read("Optionen", "LCR Gravimeterfaktor", "1,00", "")
        txtWMSDienst.Text = Ini.Read("Optionen", "WMS-Dienst", "https://www.wms.nrw.de/geobasis/wms_nw_dtk", "")
        txtExeEtgtab.Text = Ini.Read("Optionen", "ETGTAB Ablageort", "ETGTAB.exe", "")
        txtExeETERNA.Text = Ini.Read("Optionen", "ETERNA Ablageort", "x64_et34-ana-v80-gnusim.exe", "")
        txtExeETERNADateien.Text = Ini.Read("Optionen", "ETERNA-Dateien Ablageort", "", "")

        ' ToUpper makes the match case-insensitive. A stored value outside the three cases changes
        ' no radio button, and SaveOptionen then writes whichever one is already checked.
        Select Case Ini.Read("Optionen", "Gezeitenberechnung", "ETERNA", "").ToUpper
            Case "ETERNA"
                optGezeitenETERNA.Checked = True
            Case "ETGTAB"
                optGezeitenEtgtab.Checked = True
            Case "DLL"
                optGezeitenDll.Checked = True
        End Select

        ' Fixed text shown on the form. It is neither read from nor written to the store.
        txtGezeitendllVersion.Text = "2013-04-02"

        ' Same pattern as above for "MIT" or "OHNE". Checking optOhneGeraetedatei here runs its
        ' handler, which disables the device-file controls on the main form.
        Select Case Ini.Read("Optionen", "Geraetedatei", "MIT", "").ToUpper
            Case "MIT"
                optMitGeraetedatei.Checked = True
            Case "OHNE"
                optOhneGeraetedatei.Checked = True
        End Select

        ' Row counts and the graphics margin are kept as text. Nothing on this form checks that
        ' they are numbers.
        txtAfisdatei.Text = Ini.Read("Optionen", "Afisliste", "Punktliste.txt", "")
        txtZeilenBlatt.Text = Ini.Read("Optionen", "Ergebnis Zeilen Blatt", "50", "")
        txtZeilenRand.Text = Ini.Read("Optionen", "Ergebnis Zeilen Rand", "5", "")
        txtGrafikRand.Text = Ini.Read("Optionen", "Grafik Rand", "20", "")
        ' These assignments rely on Visual Basic's implicit conversion of the read value to
        ' Boolean. SaveOptionen writes Checked.ToString, that is "True" or "False", so the values
        ' round-trip.
        ChkUpdateprüfung.Checked = Ini.Read("Optionen", "Versionsprüfung", "True", "")
        ChkAblageETGTABdaten.Checked = Ini.Read("Optionen", "ETGTAB Kopieren", "False", "")
        ChkETGTABkompatibilitaet.Checked = Ini.Read("Optionen", "ETGTAB Kompatibilitaet", "False", "")
        ChkETERNAkompatibilitaet.Checked = Ini.Read("Optionen", "ETERNA Kompatibilitaet", "False", "")
        ' The stored index is the SelectedIndex.ToString written by SaveOptionen. -1 clears the
        ' selection, and an index beyond the list's items makes the SelectedIndex setter throw
        ' ArgumentOutOfRangeException.
        cbKompatibelEterna.SelectedIndex = Ini.Read("Optionen", "ETERNA Kompatibilitaetsmodus", 0, "")
        cbKompatibelEtgtab.SelectedIndex = Ini.Read("Optionen", "ETGTAB Kompatibilitaetsmodus", 0, "")
        ChkfreiWaehlbarEternaDatei.Checked = Ini.Read("Optionen", "ETERNA Waehlbar Datei", "True", "")
        ChkfreiWaehlenEternaEXE.Checked = Ini.Read("Optionen", "ETERNA Waehlbar EXE", "True", "")
        ChkfreiWaehlenEtgtabEXE.Checked = Ini.Read("Optionen", "ETGTAB Waehlbar EXE", "True", "")
    End Sub

    ''' <summary>
    ''' Writes every key that ReadOptionen reads, taking the value from the same control. Text is
    ''' written exactly as typed, with no checking beyond what the Leave handlers did earlier. In
    ''' this form it is called only from CmdSpeichern_Click.
    ''' </summary>
    Public Sub SaveOptionen()
        Ini.Write("Optionen", "Editor Messdaten", txtExeMessdatendatei.Text, "")
        Ini.Write("Optionen", "Editor Textdaten", txtExeTextdateien.Text, "")
        Ini.Write("Optionen", "Editor Grafik", txtExeGrafik.Text, "")
        Ini.Write("Optionen", "Freiluftgradiente", txtFreiluftgradiente.Text, "")
        Ini.Write("Optionen", "Luftdruckfaktor", txtLuftdruckfaktor.Text, "")
        Ini.Write("Optionen", "LCR Gravimeterfaktor", txtGravimeterfaktor.Text, "")

        ' Each radio button is tested on its own. If more than one were checked, the last write
        ' would win; if none is checked, the stored key keeps its previous value.
        If optGezeitenETERNA.Checked = True Then
            Ini.Write("Optionen", "Gezeitenberechnung", "ETERNA", "")
        End If
        If optGezeitenEtgtab.Checked = True Then
            Ini.Write("Optionen", "Gezeitenberechnung", "ETGTAB", "")
        End If
        If optGezeitenDll.Checked = True Then
            Ini.Write("Optionen", "Gezeitenberechnung", "DLL", "")
        End If

        If optMitGeraetedatei.Checked = True Then
            Ini.Write("Optionen", "Geraetedatei", "MIT", "")
        End If
        If optOhneGeraetedatei.Checked = True Then
            Ini.Write("Optionen", "Geraetedatei", "OHNE", "")
        End If

        Ini.Write("Optionen", "ETERNA Ablageort", txtExeETERNA.Text, "")
        Ini.Write("Optionen", "ETERNA-Dateien Ablageort", txtExeETERNADateien.Text, "")
        Ini.Write("Optionen", "Afisliste", txtAfisdatei.Text, "")
        Ini.Write("Optionen", "Ergebnis Zeilen Blatt", txtZeilenBlatt.Text, "")
        Ini.Write("Optionen", "Ergebnis Zeilen Rand", txtZeilenRand.Text, "")
        Ini.Write("Optionen", "Grafik Rand", txtGrafikRand.Text, "")
        Ini.Write("Optionen", "Versionsprüfung", ChkUpdateprüfung.Checked.ToString, "")

        Ini.Write("Optionen", "WMS-Dienst", txtWMSDienst.Text, "")
        Ini.Write("Optionen", "ETGTAB Kopieren", ChkAblageETGTABdaten.Checked.ToString, "")
        Ini.Write("Optionen", "ETGTAB Ablageort", txtExeEtgtab.Text, "")
        Ini.Write("Optionen", "ETGTAB Kompatibilitaet", ChkETGTABkompatibilitaet.Checked.ToString, "")
        Ini.Write("Optionen", "ETERNA Kompatibilitaet", ChkETERNAkompatibilitaet.Checked.ToString, "")
        ' Combo boxes are stored by position, not by item text. Reordering their items in the
        ' designer therefore changes what an already stored index means.
        Ini.Write("Optionen", "ETERNA Kompatibilitaetsmodus", cbKompatibelEterna.SelectedIndex.ToString, "")
        Ini.Write("Optionen", "ETGTAB Kompatibilitaetsmodus", cbKompatibelEtgtab.SelectedIndex.ToString, "")
        Ini.Write("Optionen", "ETERNA Waehlbar Datei", ChkfreiWaehlbarEternaDatei.Checked.ToString, "")
        Ini.Write("Optionen", "ETERNA Waehlbar EXE", ChkfreiWaehlenEternaEXE.Checked.ToString, "")
        Ini.Write("Optionen", "ETGTAB Waehlbar EXE", ChkfreiWaehlenEtgtabEXE.Checked.ToString, "")
    End Sub

#End Region

#Region "Button"

    Private Sub CmdBrowseExeMessdatendatei_Click(sender As Object, e As EventArgs) Handles cmdBrowseExeMessdatendatei.Click
        ' diaOpen is shared by every file browse button, so each handler first sets FileName to
        ' its own pattern instead of starting from the previous selection. On Cancel the text box
        ' keeps its old value.
        diaOpen.FileName = "*.exe"
        If diaOpen.ShowDialog = DialogResult.OK Then
            txtExeMessdatendatei.Text = diaOpen.FileName
        End If
    End Sub

    Private Sub CmdBrowseTextdateien_Click(sender As Object, e As EventArgs) Handles cmdBrowseTextdateien.Click
        diaOpen.FileName = "*.exe"
        If diaOpen.ShowDialog = DialogResult.OK Then
            txtExeTextdateien.Text = diaOpen.FileName
        End If
    End Sub

    Private Sub CmdBrowseGrafik_Click(sender As Object, e As EventArgs) Handles cmdBrowseGrafik.Click
        diaOpen.FileName = "*.exe"
        If diaOpen.ShowDialog = DialogResult.OK Then
            txtExeGrafik.Text = diaOpen.FileName
        End If
    End Sub

    Private Sub CmdBrowseAfisdatei_Click(sender As Object, e As EventArgs) Handles cmdBrowseAfisdatei.Click
        ' The chosen file's full path replaces the stored value, which by default is only a file
        ' name.
        diaOpen.FileName = "*.txt"
        If diaOpen.ShowDialog = DialogResult.OK Then
            txtAfisdatei.Text = diaOpen.FileName
        End If
    End Sub

    ''' <summary>
    ''' Puts default values into the controls only; nothing is stored until OK is pressed. The
    ''' controls not listed here keep their current state, for example the graphics editor, the
    ''' ETERNA compatibility box, both mode combo boxes and the three "free choice" boxes. Setting
    ''' radio buttons and check boxes runs their CheckedChanged handlers, so enabling and the main
    ''' form's device-file controls follow at once.
    ''' </summary>
    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdStandard.Click
        txtExeMessdatendatei.Text = "GalileoED.exe"
        txtExeTextdateien.Text = "Notepad.exe"
        txtFreiluftgradiente.Text = "-0,3087"
        txtLuftdruckfaktor.Text = "0,3"
        txtGravimeterfaktor.Text = "1,00"
        optGezeitenETERNA.Checked = True
        optGezeitenEtgtab.Checked = False
        ChkAblageETGTABdaten.Checked = False
        txtWMSDienst.Text = "https://www.wms.nrw.de/geobasis/wms_nw_dtk"
        txtAfisdatei.Text = "Punktliste.txt"
        txtZeilenBlatt.Text = "50"
        txtZeilenRand.Text = "5"
        txtGrafikRand.Text = "20"
        txtExeEtgtab.Text = "ETGTAB.exe"
        txtExeETERNA.Text = "x64_et34-ana-v80-gnusim.exe"
        txtExeETERNADateien.Text = ""
        ChkUpdateprüfung.Checked = True
        optMitGeraetedatei.Checked = True
        ChkETGTABkompatibilitaet.Checked = False
    End Sub

    ''' <summary>
    ''' Saves before closing, so the store is complete when the form goes away.
    ''' </summary>
    Private Sub CmdSpeichern_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        SaveOptionen()
        Close()
    End Sub

    Private Sub CmdAbbrechen_Click(sender As Object, e As EventArgs)
        Me.Hide()
    End Sub

#End Region

    ''' <summary>
    ''' Acts on the main form as soon as the option changes, before anything is saved. With "OHNE"
    ''' the main form's device-file box and its browse button are disabled, and Label12 is shown
    ''' here. ReadOptionen sets this radio button, so opening the form also applies the stored
    ''' choice to the main form whenever it differs from the designer state.
    ''' </summary>
    Private Sub optOhneGeraetedatei_CheckedChanged(sender As Object, e As EventArgs) Handles optOhneGeraetedatei.CheckedChanged
        If optOhneGeraetedatei.Checked = True Then
            Label12.Visible = True
            frmMain.txtGeraetedatendatei.Enabled = False
            frmMain.cmdBrowseGeraetedatendatei.Enabled = False
        Else
            Label12.Visible = False
            frmMain.txtGeraetedatendatei.Enabled = True
            frmMain.cmdBrowseGeraetedatendatei.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the value when the field loses focus. Double.TryParse uses the current culture, so
    ''' the default "-0,3087" passes under a culture with a comma decimal separator. On failure the
    ''' user is told and the text becomes "0", the integer 0 converted to text.
    ''' </summary>
    Private Sub txtFreiluftgradiente_Leave(sender As Object, e As EventArgs) Handles txtFreiluftgradiente.Leave
        Dim value As Double = 0.0
        If Double.TryParse(txtFreiluftgradiente.Text, value) = False Then
            MessageBox.Show("Der angegebene Wert ist nicht nummerisch.")
            txtFreiluftgradiente.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Same check and reset as txtFreiluftgradiente_Leave.
    ''' </summary>
    Private Sub txtLuftdruckfaktor_Leave(sender As Object, e As EventArgs) Handles txtLuftdruckfaktor.Leave
        Dim value As Double = 0.0
        If Double.TryParse(txtLuftdruckfaktor.Text, value) = False Then
            MessageBox.Show("Der angegebene Wert ist nicht nummerisch.")
            txtLuftdruckfaktor.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Same check and reset as txtFreiluftgradiente_Leave.
    ''' </summary>
    Private Sub txtGravimeterfaktor_Leave(sender As Object, e As EventArgs) Handles txtGravimeterfaktor.Leave
        Dim value As Double = 0.0
        If Double.TryParse(txtGravimeterfaktor.Text, value) = False Then
            MessageBox.Show("Der angegebene Wert ist nicht nummerisch.")
            txtGravimeterfaktor.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the other file browse buttons. The full path chosen here replaces the bare
    ''' default name.
    ''' </summary>
    Private Sub cmdBrowseExeEtgtab_Click(sender As Object, e As EventArgs) Handles cmdBrowseExeEtgtab.Click
        diaOpen.FileName = "*.exe"
        If diaOpen.ShowDialog = DialogResult.OK Then
            txtExeEtgtab.Text = diaOpen.FileName
        End If
    End Sub

    Private Sub cmdBrowseExeETERNA_Click(sender As Object, e As EventArgs) Handles cmdBrowseExeETERNA.Click
        diaOpen.FileName = "*.exe"
        If diaOpen.ShowDialog = DialogResult.OK Then
            txtExeETERNA.Text = diaOpen.FileName
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder for the control file, writes a fresh default control file into
    ''' it and remembers the folder. StreamWriter replaces an existing file of the same name, so
    ''' earlier edits to that file are lost. The text box receives the absolute folder. It is set
    ''' even when writing failed, because EternaStandardeinstellungen catches its own errors.
    ''' </summary>
    Private Sub cmdBrowseExeETERNADateien_Click(sender As Object, e As EventArgs) Handles cmdBrowseExeETERNADateien.Click
        ' The dialog opens at the drive root each time, not at the folder already stored in the
        ' text box.
        folOpen.SelectedPath = "C:\"
        If folOpen.ShowDialog = DialogResult.OK Then
            Dim Pfad As String = folOpen.SelectedPath
            Dim Unterordner As String = ""
            If Not Directory.Exists(Pfad) Then
                Directory.CreateDirectory(Pfad)
            End If

            Dim Verzeichnis() As String
            Verzeichnis = Pfad.Split("\"c, "/"c)

            ' Skips the drive. For "C:\a\b\c", Split gives {"C:", "a", "b", "c"}, the loop builds
            ' "a\b\c\", and the next two lines turn it into "a-b-c.INI".
            For index = 1 To Verzeichnis.Length - 1
                Unterordner = Unterordner & Verzeichnis(index) & "\"
            Next
            Unterordner = Unterordner.Replace("\", "-")
            ' Any depth works: "C:\a" gives "a.INI", and a drive root only ".INI".
            Unterordner = Unterordner.Substring(0, Math.Max(0, Unterordner.Length - 1)) & ".INI"
            ' Joins folder and file name, so "C:\a\b\c" leads to "C:\a\b\c\a-b-c.INI".
            ' EternaDateiVerzeichnisWaehlen derives the same name from the stored folder.
            Dim completePfad As String = Pfad & "\" & Unterordner

            Call EternaStandardeinstellungen(completePfad)
            txtExeETERNADateien.Text = Pfad
        End If
    End Sub

    ''' <summary>
    ''' Handles all three radio buttons. It may run several times during one switch, but it reads
    ''' only the current state, so the last run decides. Only the group box of the chosen method is
    ''' enabled. Its mode combo box is enabled only while the matching compatibility box is ticked,
    ''' and the DLL choice disables both groups and both combo boxes.
    ''' </summary>
    Private Sub optGezeitenETERNA_CheckedChanged(sender As Object, e As EventArgs) Handles optGezeitenETERNA.CheckedChanged, optGezeitenEtgtab.CheckedChanged, optGezeitenDll.CheckedChanged
        If optGezeitenETERNA.Checked = True Then
            gbEterna.Enabled = True
            gbEtgtab.Enabled = False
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
            gbEterna.Enabled = False
            gbEtgtab.Enabled = False
            cbKompatibelEtgtab.Enabled = False
            cbKompatibelEterna.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the control file at the resolved location with the defaults, without asking
    ''' first. Resolving the location also creates any missing folders.
    ''' </summary>
    Private Sub cmdEternaEinstellungWiederherstellen_Click(sender As Object, e As EventArgs) Handles cmdEternaEinstellungWiederherstellen.Click
        EternaStandardeinstellungen(EternaDateiVerzeichnisWaehlen())
    End Sub

    ''' <summary>
    ''' Resolves the control file, opens it in the text editor named on this form and blocks until
    ''' that editor process ends, so the form does not respond meanwhile. The editor path is the
    ''' text box's current value, whether saved or not.
    ''' </summary>
    Private Sub cmdEternaEinstelungen_Click(sender As Object, e As EventArgs) Handles cmdEternaEinstelungen.Click
        Dim pfad As String = EternaDateiVerzeichnisWaehlen()

        Dim editorProzess As Process = New Process()
        Try
            editorProzess.StartInfo.FileName = txtExeTextdateien.Text
            ' Quoted so that a path containing spaces reaches the editor as one argument. The editor
            ' is another program: it gets the path with this system's separators.
            editorProzess.StartInfo.Arguments = """" & pfad.Replace("\"c, IO.Path.DirectorySeparatorChar) & """"
            Call editorProzess.Start()
            ' The file must be read only after the editor process has ended. Otherwise the rewrite
            ' below could run on the contents from before the edit.
            Call editorProzess.WaitForExit()

            Dim dateiinhalt As List(Of String)
            ' After editing, three keys are forced back to fixed values whatever the user typed,
            ' so only the other parameters can be changed through this button. A matching line is
            ' replaced whole, which drops its trailing # comment and spacing. StartsWith is
            ' case-sensitive and needs the key at the very start, so an indented or commented-out
            ' key such as "#SAMPLERATE=" is left alone. 600 s times 144 samples spans 86400 s, one
            ' day.
            dateiinhalt = IO.File.ReadAllLines(pfad).ToList
            For index = 0 To dateiinhalt.Count - 1
                If dateiinhalt(index).StartsWith("SAMPLERATE=") Then
                    'SAMPLERATE=     600        # : sampling interval in seconds
                    dateiinhalt(index) = "SAMPLERATE= 600"

                ElseIf dateiinhalt(index).StartsWith("PREDICSPAN=") Then
                    'PREDICSPAN=   144          # : Only for PREDICT option:number of predicted values in samples, specified by parameter "SAMPLERATE"
                    dateiinhalt(index) = "PREDICSPAN=  144"

                ElseIf dateiinhalt(index).StartsWith("ET34ANAVMN=") Then
                    'ET34ANAVMN=      2         # : Processing mode : Analyze mode = 1 , PREDICTION mode  = 2.
                    dateiinhalt(index) = "ET34ANAVMN=  2"
                End If
            Next
            ' WriteAllLines rewrites the whole file in UTF-8 without a byte order mark and ends
            ' every line with a line break.
            IO.File.WriteAllLines(pfad, dateiinhalt)
        Catch ex As Exception
            ' Any exception from starting the editor, reading the file or writing it ends up in
            ' this one message.
            MessageBox.Show("Fehler beim Start des Editors '" & txtExeTextdateien.Text & "': " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the combo box follows this check box. Whether its group box is enabled is decided in
    ''' optGezeitenETERNA_CheckedChanged.
    ''' </summary>
    Private Sub ChkETERNAkompatibilitaet_CheckedChanged(sender As Object, e As EventArgs) Handles ChkETERNAkompatibilitaet.CheckedChanged
        If ChkETERNAkompatibilitaet.Checked = True Then
            cbKompatibelEterna.Enabled = True
        Else
            cbKompatibelEterna.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only the combo box follows this check box. Whether its group box is enabled is decided in
    ''' optGezeitenETERNA_CheckedChanged.
    ''' </summary>
    Private Sub ChkETGTABkompatibilitaet_CheckedChanged(sender As Object, e As EventArgs) Handles ChkETGTABkompatibilitaet.CheckedChanged
        If ChkETGTABkompatibilitaet.Checked = True Then
            cbKompatibelEtgtab.Enabled = True
        Else
            cbKompatibelEtgtab.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the full path of the ETERNA control file and creates folders on the way. If the free
    ''' file location is off or its text box is empty, it uses the fixed
    ''' "et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm" tree under the ETERNA folder.
    ''' </summary>
    Private Function EternaDateiVerzeichnisWaehlen() As String
        Dim pfad As String = txtExeETERNA.Text
        ' The default executable name, an empty entry or a non-free location all mean the ETERNA
        ' folder "et34-x-v80-gnusim" next to this application's executable. Otherwise the folder
        ' above that of the configured executable is used, as the tide correction does.
        If txtExeETERNA.Text.ToLower = "x64_et34-ana-v80-gnusim.exe" Or txtExeETERNA.Text = "" Or ChkfreiWaehlenEternaEXE.Checked = False Then
            ' Example: with the application in "D:\app", pfad becomes "D:\app\et34-x-v80-gnusim".
            ' The fallback file below then lies under
            ' "D:\app\et34-x-v80-gnusim\et34-ana-v80-gnusim\projects\...".
            pfad = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
            pfad = pfad & "\et34-x-v80-gnusim"
        Else
            ' Two GetDirectoryName calls strip the file name and then one folder:
            ' "D:\t\et\bin\prog.exe" gives "D:\t\et".
            pfad = System.IO.Path.GetDirectoryName(System.IO.Path.GetDirectoryName(pfad))
        End If



        Dim completePfad As String = ""
        Dim eternaDateienOrdner As String = txtExeETERNADateien.Text

        ' Same derivation as the folder browse button: for "D:\x\y" the result is
        ' "D:\x\y\x-y.INI", for "D:\x" it is "D:\x\x.INI".
        If eternaDateienOrdner <> "" And ChkfreiWaehlbarEternaDatei.Checked = True Then
            Dim Unterordner As String = ""
            ' A relative folder lies in ETERNA's working folder, where the tide correction looks.
            If Not IO.File.Exists(eternaDateienOrdner) Then
                Directory.CreateDirectory(Path.Combine(pfad & "\et34-ana-v80-gnusim", eternaDateienOrdner))
            End If

            Dim Verzeichnis() As String
            ' As in the browse handler, the first segment is always dropped. For a relative entry
            ' such as "proj\run1" that drops "proj", giving "run1.INI", and the file becomes
            ' base\et34-ana-v80-gnusim\proj\run1\run1.INI.
            Verzeichnis = eternaDateienOrdner.Split("\"c, "/"c)

            For index = 1 To Verzeichnis.Length - 1
                Unterordner = Unterordner & Verzeichnis(index) & "\"
            Next
            Unterordner = Unterordner.Replace("\", "-")
            Unterordner = Unterordner.Substring(0, Math.Max(0, Unterordner.Length - 1)) & ".INI"
            ' Path.Combine returns a rooted second argument unchanged. An absolute folder chosen
            ' with the browse button therefore ignores the base folder, and the browse button and
            ' this function reach the same file.
            completePfad = Path.Combine(pfad & "\et34-ana-v80-gnusim", eternaDateienOrdner) & "\" & Unterordner
        Else
            ' Fixed fallback location. CreateDirectory also creates every missing parent, so the
            ' first call builds the whole tree.
            If Not IO.Directory.Exists(pfad & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm") Then
                Directory.CreateDirectory(pfad & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm")
            End If
            completePfad = pfad & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm\Auswertung-PRED-600-etm.INI"
        End If
        Return completePfad
    End Function

    ''' <summary>
    ''' Writes a complete default control file to pfad, creating it or replacing an existing one. It
    ''' reports success or failure in a message box instead of throwing. The folder must already
    ''' exist, and both callers create it beforehand. The lines follow the KEY=value layout with #
    ''' comments that the file's own header describes. All values are fixed text except the three
    ''' station coordinates, which are formatted from zero.
    ''' </summary>
    Private Sub EternaStandardeinstellungen(ByVal pfad As String)
        Try
            Using writer As New IO.StreamWriter(pfad)
                writer.WriteLine("# This file *.INI is containing the control parameters for program")
                writer.WriteLine("# ETERNA-x")
                writer.WriteLine("#")
                writer.WriteLine("# !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!")
                writer.WriteLine("# ! NOTE: Data lines have to start with parameter names.      !")
                writer.WriteLine("# !       Additional comments may follow after a #-character  !")
                writer.WriteLine("# !       Comment lines start with an '#' too, it may appear  !")
                writer.WriteLine("# !       at any position in this file. Completely blanc      !")
                writer.WriteLine("# !       lines are allowed as well.                          !")
                writer.WriteLine("# !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!")
                writer.WriteLine("#")
                writer.WriteLine("# 1. Station and observation parameters")
                writer.WriteLine("# =====================================")
                writer.WriteLine("#")
                writer.WriteLine("# 1.1 Station description")
                writer.WriteLine("#")
                writer.WriteLine("TEXTHEADER=Research Initiative for Tidal Analysis (RITA) Surin Thailand")
                writer.WriteLine("TEXTHEADER=")
                writer.WriteLine("TEXTHEADER=")
                writer.WriteLine("TEXTHEADER=Prediction mode")
                writer.WriteLine("TEXTHEADER=")
                writer.WriteLine("#")
                writer.WriteLine("# 1.2 Station location and time of analysis")
                writer.WriteLine("#")
                ' With the pattern "  0.0000", Format writes two spaces and the number with four
                ' decimals, using the current culture's decimal separator. Replace turns a comma
                ' into a point, so the file always contains a point: "  0,0000" becomes "
                ' 0.0000".
                Dim strWert As String = Replace(Format(0.0, "  0.0000"), ",", ".")
                writer.WriteLine("STATLATITU=  " & strWert & "    # : stations latitude  in degree")
                strWert = Replace(Format(0.0, "  0.0000"), ",", ".")
                writer.WriteLine("STATLONITU=  " & strWert & "    # : stations longitude in degree")
                ' Same conversion with three decimals and one more leading space.
                strWert = Replace(Format(0.0, "   0.000"), ",", ".")
                writer.WriteLine("STATELEVAT=   " & strWert & "    # : stations elevation in meter")
                writer.WriteLine("STATGRAVIT=       0.       # : stations gravity in m/s**2")
                writer.WriteLine("#")
                writer.WriteLine("INITIALEPO= 2026   01   01  # : initial epoch in year, month, day; hour is set = 0")
                writer.WriteLine("#")
                writer.WriteLine("#")
                writer.WriteLine("# 1.3 Instrument/prediction and record specifics")
                writer.WriteLine("#")
                writer.WriteLine("SENSORNAME=PREDICT         #earth tide sensor name")
                writer.WriteLine("#")
                writer.WriteLine("STATAZIMUT=      0.        # : stations azimuth in degree from north")
                writer.WriteLine("#")
                ' cmdEternaEinstelungen_Click forces SAMPLERATE, PREDICSPAN and ET34ANAVMN back
                ' after each edit. Any change to their values here needs the same change there.
                writer.WriteLine("SAMPLERATE=     600        # : sampling interval in seconds")
                writer.WriteLine("PREDICSPAN=   144          # : Only for PREDICT option:number of predicted values in samples, specified by parameter ""SAMPLERATE""")
                writer.WriteLine("#RANDOMSIGN=     5.D+00     # : RMSE of test random process in signal units : only for prediction mode purposes")
                writer.WriteLine("#")
                writer.WriteLine("# 2. Tidal potential and force parameters")
                writer.WriteLine("#========================================")
                writer.WriteLine("#")
                writer.WriteLine("COMMDATDIR=..\commdat-V80\ # : Commdat-Dir : Directory for TGP- and astronm. Tables")
                writer.WriteLine("#")
                writer.WriteLine("MODELEARTH=      2         # : Earth model : :=-2: rigid Earth(new); =-1: WDZ(old); =0: WDZ(new); =1: DDW-H; =2: DDW-Nhi")
                writer.WriteLine("#")
                writer.WriteLine("TIDALCOMPO=      0         # : tidal components -1 - 9; TCI:  'GRA','TIX','TIY','TIA','VDZ','HDX','HDY','HDA','VSZ','HSX','HSY','HSA',")
                writer.WriteLine("#                                                             'ASN','SSN','VSN','OTZ'")
                writer.WriteLine("TILTDIMENS=      0         # : dimension code for tilt : 0= input mas , output mas")
                writer.WriteLine("#                              1 input nrad output nrad; 2 input mas  output nrad ; 3 input nrad output mas")
                writer.WriteLine("#")
                writer.WriteLine("TIDALPOTEN=      7         # : POTENTIAL DEVELOPMENT (4=Tamura,7=Wenzel,8=Kudryavtsev)")
                writer.WriteLine("V1POTTREAT=      1         # : = 0: V1-> V3 , =1 -> Delta = 1")
                writer.WriteLine("PHASEUPDIN=     24         # : update interval for the theoretical angular velocities and phases")
                writer.WriteLine("ETSEQCHECK=      0         # : = 0 : the modelled tidal wave groups must completely cover the frequency range given by the TGP;")
                writer.WriteLine("#                               =1 : modelling of single wave groups like NL+ADCONST is allowed also for tidal wave groups.")
                writer.WriteLine("#")
                writer.WriteLine("# 3. Analysis parameters")
                writer.WriteLine("# ======================")
                writer.WriteLine("#")
                writer.WriteLine("ET34ANAVMN=      2         # : Processing mode : Analyze mode = 1 , PREDICTION mode  = 2.")
                writer.WriteLine("ETPARAMODE=      0         # : Tidal parameters:    Analysis                    =0 : parameters derived from least squares analysis")
                writer.WriteLine("#                                                                               =1 : parameters derived from Earth model specified")
                writer.WriteLine("#                                                                               =2 : 2 + ocean load supplements")
                writer.WriteLine("#                                                   Predict                     =0 : Predict ->EM tide")
                writer.WriteLine("#                                                                               =1 : Predict ->EM tide + ocean load supplements")
                writer.WriteLine("#                                                                               =2 : Predict -> parameters of a previous analysis")
                writer.WriteLine("#")
                writer.WriteLine("# 4. Presentation parameters")
                writer.WriteLine("#===========================")
                writer.WriteLine("#")
                writer.WriteLine("CRERESFILE=      2         # : =0->no action, =1-> all files *.res,*.par,*.far are created; single files 2 = *.res, 3= *.par,4= *.far")
                writer.WriteLine("#                                             =2 in predict mode : *.prd")
                writer.WriteLine("#")
                writer.WriteLine("PREDASTSIG=      1         # : Only for PREDICT option : = 0 -> Pole tide, dpt and LOD channels as regression input signals")
                writer.WriteLine("#                                                      : = 1 -> Pole tide and LOD channel for an elastic Earth (POLTIDECOR,LODTIDECOR)")
                writer.WriteLine("#")
                writer.WriteLine("PRINTDEVEL=      1         # : tidal dev.: = 0 -> no action; =1 -> only waves with Darwin symbols,= 2 -> complete development;")
                writer.WriteLine("#")
                writer.WriteLine("PRINTBYTES=   0000  0000   # : 1,2 = print,  0=no print:    1.pred.values,")
                writer.WriteLine("#")
                writer.WriteLine("# 5. Tidal LP-signal  parameters")
                writer.WriteLine("# ==============================")
                writer.WriteLine("#")
                writer.WriteLine("# 6. Tidal wave group parameters")
                writer.WriteLine("#===============================")
                writer.WriteLine("#")
                writer.WriteLine("# 6.1 TGP- wave groups")
                writer.WriteLine("#")
                writer.WriteLine("# long periodic")
                writer.WriteLine("#")
                ' Lines are copied verbatim with fixed column spacing. Consecutive lines usually
                ' continue at the previous upper limit plus 0.000001, for example .004067 then
                ' .004068, with gaps only at some band changes such as .400000 to .580000. Keep
                ' that order and spacing when editing.
                writer.WriteLine("WAVEGROUPI=  0.000000  0.000001  1.000000   .000000 M0S0       00000#")
                writer.WriteLine("WAVEGROUPI=   .000002   .004067  1.000000   .000000 Sa         00000#")
                writer.WriteLine("WAVEGROUPI=   .004068   .006600  1.000000   .000000 Ssa        00000#")
                writer.WriteLine("WAVEGROUPI=   .006601   .019600  1.000000   .000000 Sta        00000#")
                writer.WriteLine("#")
                writer.WriteLine("# Monthly")
                writer.WriteLine("")
                writer.WriteLine("WAVEGROUPI=   .019601   .035200  1.000000   .000000 Msm        00000#")
                writer.WriteLine("WAVEGROUPI=   .035201   .051333  1.000000   .000000 Mm         00000#")
                writer.WriteLine("WAVEGROUPI=   .051334   .069242  1.000000   .000000 Msf        00000#")
                writer.WriteLine("WAVEGROUPI=   .069243   .089333  1.000000   .000000 Mf         00000#")
                writer.WriteLine("WAVEGROUPI=   .089334   .105580  1.000000   .000000 Mstm       00000#")
                writer.WriteLine("WAVEGROUPI=   .105581   .122801  1.000000   .000000 Mtm        00000#")
                writer.WriteLine("WAVEGROUPI=   .122802   .144490  1.000000   .000000 MSqm       00000#")
                writer.WriteLine("WAVEGROUPI=   .144491   .160000  1.000000   .000000 Mqm        00000#")
                writer.WriteLine("WAVEGROUPI=   .160001   .400000  1.000000   .000000 SKNM0      00000#")
                writer.WriteLine("#")
                writer.WriteLine("# Diurnal")
                writer.WriteLine("#")
                writer.WriteLine("WAVEGROUPI=   .580000   .791600  1.000000   .000000 SGM2Q1     02000#")
                writer.WriteLine("WAVEGROUPI=   .791601   .810000  1.000000   .000000 2SGM1      02000#")
                writer.WriteLine("WAVEGROUPI=   .810001   .821300  1.000000   .000000 3Q1        02000#")
                writer.WriteLine("WAVEGROUPI=   .821301   .842147  1.000000   .000000 SGMQ1      02000#")
                writer.WriteLine("WAVEGROUPI=   .842148   .860500  1.000000   .000000 2Q1        02000#")
                writer.WriteLine("WAVEGROUPI=   .860501   .863000  1.000000   .000000 SGM1       02000#")
                writer.WriteLine("WAVEGROUPI=   .863001   .878675  1.000000   .000000 SGMb1      02000#")
                writer.WriteLine("WAVEGROUPI=   .878676   .895000  1.000000   .000000 Q1         02000#")
                writer.WriteLine("WAVEGROUPI=   .895001   .896800  1.000000   .000000 Qb1        02000#")
                writer.WriteLine("WAVEGROUPI=   .896801   .899000  1.000000   .000000 RO1        02000#")
                writer.WriteLine("WAVEGROUPI=   .899001   .915000  1.000000   .000000 ROb1       02000#")
                writer.WriteLine("WAVEGROUPI=   .915001   .928315  1.000000   .000000 Oa1        02000#")
                writer.WriteLine("WAVEGROUPI=   .928316   .931000  1.000000   .000000 O1         02000#")
                writer.WriteLine("WAVEGROUPI=   .931001   .933200  1.000000   .000000 Ob1        02000#")
                writer.WriteLine("WAVEGROUPI=   .933201   .947991  1.000000   .000000 TAU1       02000#")
                writer.WriteLine("WAVEGROUPI=   .947992   .964460  1.000000   .000000 NTAU1      02000#")
                writer.WriteLine("WAVEGROUPI=   .964461   .966853  1.000000   .000000 NO1        02000#")
                writer.WriteLine("WAVEGROUPI=   .966854   .971667  1.000000   .000000 CHI1       02000#")
                writer.WriteLine("")
                writer.WriteLine("WAVEGROUPI=   .971668   .996933  1.000000   .000000 PI1        02000#")
                writer.WriteLine("WAVEGROUPI=   .996934   .998631  1.000000   .000000 P1         02000#")
                writer.WriteLine("WAVEGROUPI=   .998632  1.002333  1.000000   .000000 S1         02000#")
                writer.WriteLine("WAVEGROUPI=  1.002334  1.004200  1.000000   .000000 K1         02000#")
                writer.WriteLine("WAVEGROUPI=  1.004201  1.006845  1.000000   .000000 PSI1       02000#")
                writer.WriteLine("WAVEGROUPI=  1.006846  1.023622  1.000000   .000000 PHI1       02000#")
                writer.WriteLine("WAVEGROUPI=  1.023623  1.035379  1.000000   .000000 TET1       02000#")
                writer.WriteLine("")
                writer.WriteLine("WAVEGROUPI=  1.035380  1.055000  1.000000   .000000 J1         02000#")
                writer.WriteLine("WAVEGROUPI=  1.055001  1.075633  1.000000   .000000 SO1        02000#")
                writer.WriteLine("WAVEGROUPI=  1.075634  1.086000  1.000000   .000000 OO1        02000#")
                writer.WriteLine("WAVEGROUPI=  1.086001  1.112600  1.000000   .000000 NU1        02000#")
                writer.WriteLine("WAVEGROUPI=  1.112601  1.470243  1.000000   .000000 2(KM)P1    02000#")
                writer.WriteLine("#")
                writer.WriteLine("# Semi-diurnal")
                writer.WriteLine("WAVEGROUPI=  1.470244  1.808000  1.000000   .000000 2EPS2      02000#")
                writer.WriteLine("WAVEGROUPI=  1.808001  1.824458  1.000000   .000000 3N2        02000#")
                writer.WriteLine("WAVEGROUPI=  1.824459  1.845944  1.000000   .000000 EPS2       02000#")
                writer.WriteLine("WAVEGROUPI=  1.845945  1.863026  1.000000   .000000 2N2        02000#")
                writer.WriteLine("WAVEGROUPI=  1.863027  1.880264  1.000000   .000000 MUE2       02000#")
                writer.WriteLine("WAVEGROUPI=  1.880265  1.897351  1.000000   .000000 N2         02000#")
                writer.WriteLine("WAVEGROUPI=  1.897352  1.899500  1.000000   .000000 Nb2        02000#")
                writer.WriteLine("WAVEGROUPI=  1.899501  1.902300  1.000000   .000000 NUE2       02000#")
                writer.WriteLine("WAVEGROUPI=  1.902301  1.915114  1.000000   .000000 NUEb2      02000#")
                writer.WriteLine("WAVEGROUPI=  1.915115  1.928402  1.000000   .000000 GAM2       02000#")
                writer.WriteLine("")
                writer.WriteLine("WAVEGROUPI=  1.928403  1.930667  1.000000   .000000 ALF2       02000#")
                writer.WriteLine("WAVEGROUPI=  1.930668  1.933790  1.000000   .000000 M2         02000#")
                writer.WriteLine("WAVEGROUPI=  1.933791  1.936152  1.000000   .000000 BET2       02000#")
                writer.WriteLine("")
                writer.WriteLine("WAVEGROUPI=  1.936153  1.950419  1.000000   .000000 DEL2       02000#")
                writer.WriteLine("WAVEGROUPI=  1.950420  1.964767  1.000000   .000000 LAM2       02000#")
                writer.WriteLine("WAVEGROUPI=  1.964768  1.984282  1.000000   .000000 L2         02000#")
                writer.WriteLine("")
                writer.WriteLine("WAVEGROUPI=  1.984283  1.995500  1.000000   .000000 2T2        02000#")
                writer.WriteLine("WAVEGROUPI=  1.995501  1.998996  1.000000   .000000 T2         02000#")
                writer.WriteLine("WAVEGROUPI=  1.998997  2.001678  1.000000   .000000 S2         02000#")
                writer.WriteLine("WAVEGROUPI=  2.001679  2.004380  1.000000   .000000 R2         02000#")
                writer.WriteLine("WAVEGROUPI=  2.004381  2.005800  1.000000   .000000 K2         02000#")
                writer.WriteLine("WAVEGROUPI=  2.005801  2.010635  1.000000   .000000 Kb2        02000#")
                writer.WriteLine("")
                writer.WriteLine("WAVEGROUPI=  2.010636  2.022488  1.000000   .000000 KPHI2      02000#")
                writer.WriteLine("WAVEGROUPI=  2.022489  2.038400  1.000000   .000000 ZETA2      02000#")
                writer.WriteLine("WAVEGROUPI=  2.038401  2.056000  1.000000   .000000 ETA2       02000#")
                writer.WriteLine("WAVEGROUPI=  2.056001  2.075800  1.000000   .000000 2S2        02000#")
                writer.WriteLine("WAVEGROUPI=  2.075801  2.092667  1.000000   .000000 2K2        02000#")
                writer.WriteLine("WAVEGROUPI=  2.092668  2.396000  1.000000   .000000 2KN2       02000#")
                writer.WriteLine("")
                writer.WriteLine("# Ter-diurnal")
                writer.WriteLine("WAVEGROUPI=  2.58      2.826600  1.000000   .000000 M2N3       00200#")
                writer.WriteLine("WAVEGROUPI=  2.826601  2.850000  1.000000   .000000 MMUE3      00200#")
                writer.WriteLine("WAVEGROUPI=  2.850001  2.864300  1.000000   .000000 MN3        00200#")
                writer.WriteLine("WAVEGROUPI=  2.864301  2.880000  1.000000   .000000 MNUE3      00200#")
                writer.WriteLine("")
                writer.WriteLine("WAVEGROUPI=  2.880001  2.915496  1.000000   .000000 M3         00200#")
                writer.WriteLine("WAVEGROUPI=  2.915497  2.953157  1.000000   .000000 ML3        00200#")
                writer.WriteLine("WAVEGROUPI=  2.953158  3.34      1.000000   .000000 MK3        00200#")
                writer.WriteLine("")
                writer.WriteLine("# Quad-diurnal")
                writer.WriteLine("WAVEGROUPI=  3.62      3.848756  1.000000   .000000 MN4        00000#")
                writer.WriteLine("WAVEGROUPI=  3.848757  3.910000  1.000000   .000000 M4         00000#")
                writer.WriteLine("WAVEGROUPI=  3.910001  4.230000  1.000000   .000000 MK4        00000#")
                writer.WriteLine("#")
                writer.WriteLine("# 1   1/5  -diurnal (check potential development first)")
                writer.WriteLine("WAVEGROUPI=  4.68      5.09      1.000000   .000000 M5         00000#")
                writer.WriteLine("#")
                writer.WriteLine("# 1   1/6  -diurnal (check potential development first)")
                writer.WriteLine("WAVEGROUPI=  5.75      5.80      1.000000   .000000 M6         00000#")
                writer.WriteLine("#")
                writer.WriteLine("#")
                writer.WriteLine("# 8. Regression channels parameters")
                writer.WriteLine("#==================================")
                writer.WriteLine("#")
                writer.WriteLine("# 8.1 Meteorological channels as external ones")
                writer.WriteLine("#")
                writer.WriteLine("#")
                writer.WriteLine("# 8.2 astronomical channels as internal ones")
                writer.WriteLine("#")
                writer.WriteLine("ETPOLUT1DS=      0        # : =0 -> ETPOLUT1-data from ""IERS EOP PC Observatoire de Paris"",", "")
                writer.WriteLine("#                             =1                  from ""The United States Naval Observatory (USNO) Washington""")
                writer.WriteLine("POLTIDEREG=      1        # : =-1 -> no action,=0 -> Pole tide reduction,=1->Pole tide regression")
                writer.WriteLine("POLTIDECOR=    1.16       # : Pole tide reductions ampl.fac")
                writer.WriteLine("LODTIDEREG=      1        # : =-1 -> no action, =0 -> LOD reduction,=1->LOD tide regression")
                writer.WriteLine("LODTIDECOR=    1.16       # : LOD tide reductions ampl.fac")
                writer.WriteLine("PLODINTERP=      0        # : Pole tide, LOD interpolation: 0 = cubic splines, 1 = Lagrange")
                writer.WriteLine("#")
                writer.WriteLine("#EOF")
                ' Close inside Using is followed by Dispose at End Using. The success message
                ' therefore appears only after the file has been flushed and closed.
                writer.Close()
                MessageBox.Show("Standardeinstellungen hergestellt")
            End Using
        Catch ex As Exception
            ' A missing folder, a locked file or a bad path is reported only in this message. The
            ' caller carries on as if the file had been written.
            MessageBox.Show("Fehler beim Wiederherstellen der Standardeinstellungen: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same enable rule as FrmOptionen_Load whenever the box is toggled. The path stays
    ''' in the disabled box and SaveOptionen still saves it. EternaDateiVerzeichnisWaehlen ignores
    ''' it while the box is unticked.
    ''' </summary>
    Private Sub ChkfreiWaehlenEternaEXE_CheckedChanged(sender As Object, e As EventArgs) Handles ChkfreiWaehlenEternaEXE.CheckedChanged
        If ChkfreiWaehlenEternaEXE.Checked = True Then
            txtExeETERNA.Enabled = True
            cmdBrowseExeETERNA.Enabled = True
        Else
            txtExeETERNA.Enabled = False
            cmdBrowseExeETERNA.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' While unticked, EternaDateiVerzeichnisWaehlen uses the fixed folder tree even if the text
    ''' box still holds a folder.
    ''' </summary>
    Private Sub ChkfreiWaehlbarEternaDatei_CheckedChanged(sender As Object, e As EventArgs) Handles ChkfreiWaehlbarEternaDatei.CheckedChanged
        If ChkfreiWaehlbarEternaDatei.Checked = True Then
            txtExeETERNADateien.Enabled = True
            cmdBrowseExeETERNADateien.Enabled = True
        Else
            txtExeETERNADateien.Enabled = False
            cmdBrowseExeETERNADateien.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the ETGTAB executable box. Its text is saved whether or not the box is
    ''' enabled.
    ''' </summary>
    Private Sub ChkfreiWaehlenEtgtabEXE_CheckedChanged(sender As Object, e As EventArgs) Handles ChkfreiWaehlenEtgtabEXE.CheckedChanged
        If ChkfreiWaehlenEtgtabEXE.Checked = True Then
            txtExeEtgtab.Enabled = True
            cmdBrowseExeEtgtab.Enabled = True
        Else
            txtExeEtgtab.Enabled = False
            cmdBrowseExeEtgtab.Enabled = False
        End If
    End Sub
End Class
