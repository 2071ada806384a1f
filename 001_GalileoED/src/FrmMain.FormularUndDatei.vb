' Runs the main window's file workflow for gravimeter survey data. On load it sets the button
' tooltips and copies stored options from Ini into the controls of FrmOptionen; on first show it
' labels the property grids and opens a file named on the command line. Opening a file, starting
' from the command line and restoring the last state all go through GravMessung: colFah is
' cleared, Read fills it, and the trip names are copied into cmbFah. TestDatei checks the file
' first on open and command-line start. Save, Save As, New and Exit share GravMessung.dateiname
' and the veraendert flag. Every TestDatei, Read or Save call collects messages in a Collection,
' and any message is shown in one error box that ends the handler.
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Tooltips einrichten
        Dim ttpWeiter As New ToolTip
        ttpWeiter.SetToolTip(cmdCheckIn, "Letzten Zustand laden")

        Dim ttpNeu As New ToolTip
        ttpNeu.SetToolTip(cmdNeu, "Neu")
        Dim ttpLaden As New ToolTip
        ttpLaden.SetToolTip(cmdRead, "Messdaten laden")
        Dim ttpSpeichern As New ToolTip
        ttpSpeichern.SetToolTip(cmdSave, "Messdaten speichern")

        Dim ttpFahedi As New ToolTip
        ttpFahedi.SetToolTip(cmdFahEdit, "Messfahrtdaten bearbeiten")
        Dim ttpFahadd As New ToolTip
        ttpFahadd.SetToolTip(cmdFahAdd, "Messfahrt hinzufügen")
        Dim ttpFahdel As New ToolTip
        ttpFahdel.SetToolTip(cmdFahDel, "Messfahrt löschen")
        Dim ttpFahdrift As New ToolTip
        ttpFahdrift.SetToolTip(cmdFahDrift, "Messfahrtdrift (Messfahrtdrift gesamt)")

        Dim ttpGmsedi As New ToolTip
        ttpGmsedi.SetToolTip(cmdGmsEdit, "Gravimeterdaten bearbeiten")
        Dim ttpGmsadd As New ToolTip
        ttpGmsadd.SetToolTip(cmdGmsAdd, "Gravimeter hinzufügen")
        Dim ttpGmsdel As New ToolTip
        ttpGmsdel.SetToolTip(cmdGmsDel, "Gravimeter löschen")
        Dim ttpGmsdrift As New ToolTip
        ttpGmsdrift.SetToolTip(cmdGmsDrift, "Driftdifferenzen (mindestens 2 Gravimeter erforderlich)")

        Dim ttpMesedi As New ToolTip
        ttpMesedi.SetToolTip(cmdMesEdit, "Messungsdaten bearbeiten")
        Dim ttpMesadd As New ToolTip
        ttpMesadd.SetToolTip(cmdMesAdd, "Messung hinzufügen")
        Dim ttpMesdel As New ToolTip
        ttpMesdel.SetToolTip(cmdMesDel, "Messung löschen")
        Dim ttpMestest As New ToolTip
        ttpMestest.SetToolTip(cmdMesTest, "Messungs-/Ablesungsdaten reduzieren")

        Dim ttpAblAdd As New ToolTip
        ttpAblAdd.SetToolTip(cmdAblAdd, "Ablesung hinzufügen")
        Dim ttpAblDel As New ToolTip
        ttpAblDel.SetToolTip(cmdAblDel, "Ablesung löschen")



        ' Each Ini.Read takes section, key, default and a fourth empty argument; the defaults here
        ' apply when the key is missing. The values go into the FrmOptionen default instance, so
        ' the options dialog opened later shows them without reading the file again.
        FrmOptionen.txtExeTextdateien.Text = Ini.Read("Optionen", "Editor Textdaten", "c:\windows\notepad.exe", "")

        ' Only the exact text "0" unchecks tide reduction; any other stored value, including an
        ' empty one, checks it.
        If Ini.Read("Optionen", "Gezeitenreduktion", "0", "") = "0" Then
            FrmOptionen.chkGezeitenreduktion.CheckState = CheckState.Unchecked
        Else
            FrmOptionen.chkGezeitenreduktion.CheckState = CheckState.Checked
        End If

        'LCR Erweiterung
        FrmOptionen.txtGravimeterfaktor.Text = Ini.Read("Optionen", "LCR Gravimeterfaktor", "1,00", "")
        FrmOptionen.txtLuftdruckfaktor.Text = Ini.Read("Optionen", "Luftdruckfaktor", "0,3", "")

        FrmOptionen.txtFreiluftgradiente.Text = Ini.Read("Optionen", "Freiluftgradiente", "-0,3087", "")

        FrmOptionen.txtExeEtgtab.Text = Ini.Read("Optionen", "ETGTAB Ablageort", "ETGTAB.exe", "")
        ' The stored strings "True"/"False" are converted implicitly to Boolean when assigned to
        ' Checked; the same implicit conversion turns the stored index into an Integer for
        ' SelectedIndex below.
        FrmOptionen.ChkAblageETGTABdaten.Checked = Ini.Read("Optionen", "ETGTAB Kopieren", "False", "")
        FrmOptionen.ChkETGTABkompatibilitaet.Checked = Ini.Read("Optionen", "ETGTAB Kompatibilitaet", "False", "")
        FrmOptionen.ChkETERNAkompatibilitaet.Checked = Ini.Read("Optionen", "ETERNA Kompatibilitaet", "False", "")
        FrmOptionen.cbKompatibelEterna.SelectedIndex = Ini.Read("Optionen", "ETERNA Kompatibilitaetsmodus", 0, "")
        FrmOptionen.cbKompatibelEtgtab.SelectedIndex = Ini.Read("Optionen", "ETGTAB Kompatibilitaetsmodus", 0, "")

        ' Used as the default path for the ETERNA executable further down.
        Const defaultETERNAEXE64 As String = "x64_et34-ana-v80-gnusim.exe"

        FrmOptionen.txtExeETERNADateien.Text = Ini.Read("Optionen", "ETERNA-Dateien Ablageort", "", "")

        ' The comparison uses ToUpper, so "eterna" or "Etgtab" also match. A value matching none
        ' of the three leaves all radio buttons in their designer state.
        Dim strTideCalc As String = Ini.Read("Optionen", "Gezeitenberechnung", "ETERNA", "")
        If strTideCalc.ToUpper = "ETERNA" Then
            FrmOptionen.optGezeitenETERNA.Checked = True
        End If
        If strTideCalc.ToUpper = "ETGTAB" Then
            FrmOptionen.optGezeitenEtgtab.Checked = True
        End If
        If strTideCalc.ToUpper = "DLL" Then
            FrmOptionen.RadioButton2.Checked = True
        End If

        FrmOptionen.txtExeETERNA.Text = Ini.Read("Optionen", "ETERNA Ablageort", defaultETERNAEXE64, "")
        FrmOptionen.ChkfreiWaehlenEternaEXE.Checked = Ini.Read("Optionen", "ETERNA Waehlbar EXE", "True", "")
        FrmOptionen.ChkfreiWaehlenEtgtabEXE.Checked = Ini.Read("Optionen", "ETGTAB Waehlbar EXE", "True", "")
        FrmOptionen.ChkfreiWaehlbarEternaDatei.Checked = Ini.Read("Optionen", "ETERNA Waehlbar Datei", "True", "")

    End Sub

    Private Sub FrmMain_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The version info is appended to the designer title once, when the form first appears.
        Me.Text = Me.Text & "  " & Versionen.Versionsinfo

        ' Column 0 of each grid holds fixed labels; the row count must be set first so that
        ' Rows(i) exists for each label written.
        grdFah.RowCount = 6
        grdFah.Rows(0).Cells(0).Value = "Titel"
        grdFah.Rows(1).Cells(0).Value = "Messdatum"
        grdFah.Rows(2).Cells(0).Value = "Zeitbezug (Std.)"
        grdFah.Rows(3).Cells(0).Value = "Zeitoffset (Std.)"
        grdFah.Rows(4).Cells(0).Value = "Beobachter"
        grdFah.Rows(5).Cells(0).Value = "Gravimeteranzahl"

        grdGms.RowCount = 3
        grdGms.Rows(0).Cells(0).Value = "Nummer"
        grdGms.Rows(1).Cells(0).Value = "Typ"
        grdGms.Rows(2).Cells(0).Value = "Driftpolynom (max.)"

        grdMes.RowCount = 11
        grdMes.Rows(0).Cells(0).Value = "Titel"
        grdMes.Rows(1).Cells(0).Value = "Punktkennzeichen"
        grdMes.Rows(2).Cells(0).Value = "Status [0|1]"
        grdMes.Rows(3).Cells(0).Value = "mittl. Fehler v.d.A. (mGal)"
        grdMes.Rows(4).Cells(0).Value = "Batteriespannung (Volt)"
        grdMes.Rows(5).Cells(0).Value = "Gravimetertemperatur (°C)"
        grdMes.Rows(6).Cells(0).Value = "Lufttemperatur (°C)"
        grdMes.Rows(7).Cells(0).Value = "Luftdruck (hPa)"
        grdMes.Rows(8).Cells(0).Value = "dH Gravimeter - Festl. (m)"
        grdMes.Rows(9).Cells(0).Value = "Zählwerk (Vorgabe)"
        grdMes.Rows(10).Cells(0).Value = "Bemerkung"

        grdAbl.RowCount = 1

        grdFah.Dock = DockStyle.Fill
        grdGms.Dock = DockStyle.Fill

        ' Element 0 of GetCommandLineArgs is the program path, so a Count above 1 means a file was
        ' passed; only the first argument is used, any further ones are ignored.
        Dim strArgumente As String() = Environment.GetCommandLineArgs

        Dim colF As New Collection
        Dim sAntwort As String
        Dim i As Integer


        If strArgumente.Count > 1 Then
            GravMessung.dateiname = strArgumente(1)

            ' The file is tested before anything is cleared, so a failed test leaves the form in
            ' its designer state.
            GravMessung.TestDatei(GravMessung.dateiname, colF)

            If colF.Count > 0 Then
                sAntwort = "Fehlerliste:" & vbNewLine
                ' VB Collection items are 1-based, hence 1 To Count.
                For i = 1 To colF.Count
                    sAntwort = sAntwort & vbNewLine & colF.Item(i)
                Next
                MessageBox.Show(sAntwort, "Messdaten testen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' From here on the previous data is discarded; if Read then reports errors, colFah and
            ' cmbFah stay empty.
            DisplayForm("11101", "101001001", "00000000-", "00000000-", "--00-00--")

            GravMessung.colFah.Clear()
            cmbFah.Items.Clear()

            GravMessung.Read(GravMessung.dateiname, 1, GravMessung.veraendert, colF)

            If colF.Count > 0 Then
                sAntwort = "Fehlerliste:" & vbNewLine
                For i = 1 To colF.Count
                    sAntwort = sAntwort & vbNewLine & colF.Item(i)
                Next
                MessageBox.Show(sAntwort, "Messdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            cmbFah.Items.Clear()
            ' Items are late-bound Objects; only their bezeichnung is listed, in collection order.
            For Each fah As Object In GravMessung.colFah
                cmbFah.Items.Add(fah.bezeichnung)
            Next

            StatusStrip1.Items.Item(0).Text = "" 'Punktkennzeichen
            StatusStrip1.Items.Item(1).Text = GravMessung.dateiname

            ' The last state is stored only after a successful read.
            StandSave()
        End If
    End Sub

    Private Sub FrmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Label columns are fixed at 200 pixels and the value column takes the rest minus 12; for
        ' Me.Width 1000 the value column becomes 788.
        grdFah.Columns(0).Width = 200
        grdFah.Columns(1).Width = Me.Width - 200 - 12
        grdGms.Columns(0).Width = 200
        grdGms.Columns(1).Width = Me.Width - 200 - 12

        ' The reading grid starts below m and pan and ends at the status bar, and it keeps a fixed
        ' width of 451, enough for its 40 + 4 × 100 = 440 pixels of columns.
        grdAbl.Top = m.Height + pan.Height
        ' grdMes still has its old width at this point, so this Left value is provisional.
        grdAbl.Left = grdMes.Width
        grdAbl.Height = StatusStrip1.Top - grdAbl.Top
        grdAbl.Width = 451
        grdAbl.Columns(0).Width = 40
        grdAbl.Columns(1).Width = 100
        grdAbl.Columns(2).Width = 100
        grdAbl.Columns(3).Width = 100
        grdAbl.Columns(4).Width = 100

        ' grdMes takes the same height and all width left of grdAbl; for Me.Width 1000 that is
        ' 549, and its value column gets 549 − 250 − 3 = 296.
        grdMes.Top = grdAbl.Top
        grdMes.Left = 0
        grdMes.Height = grdAbl.Height
        grdMes.Width = Me.Width - grdAbl.Width
        grdMes.Columns(0).Width = 250
        grdMes.Columns(1).Width = grdMes.Width - 250 - 3

        ' Set again now that grdMes has its new width, so grdAbl sits directly to the right of it.
        grdAbl.Left = grdMes.Width

    End Sub



    Private Sub WeiterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckIn.Click, WeiterToolStripMenuItem.Click
        Dim strDat As String = ""
        Dim strFah As String = ""
        Dim strGms As String = ""
        Dim strMes As String = ""
        Dim colF As New Collection

        ' StandRead fills in the stored file name and the names of the selected trip, gravimeter
        ' and measurement.
        StandRead(strDat, strFah, strGms, strMes)

        ' Unlike the open paths, the file is not run through TestDatei first.
        DisplayForm("11101", "10001100", "10001100", "10101111", "--10-11-")
        GravMessung.dateiname = strDat

        GravMessung.colFah.Clear()

        GravMessung.Read(GravMessung.dateiname, 1, GravMessung.veraendert, colF)

        Dim sAntwort = ""

        If colF.Count > 0 Then
            sAntwort = "Fehlerliste:" & vbNewLine
            For i = 1 To colF.Count
                sAntwort = sAntwort & vbNewLine & colF.Item(i)
            Next
            MessageBox.Show(sAntwort, "Messdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        cmbFah.Items.Clear()
        ' cmbFah gets each trip, while cmbGms and cmbMes get the devices and measurements of all
        ' trips together; cmbGms and cmbMes are not cleared first.
        For Each fah As Object In GravMessung.colFah
            cmbFah.Items.Add(fah.bezeichnung)
            For Each gms In fah.colGeräte
                cmbGms.Items.Add(gms.bezeichnung)
                For Each mes In gms.colMessungen
                    cmbMes.Items.Add(mes.bezeichnung)
                Next
            Next
        Next
        ' The stored selections are restored as combo text only after the lists are filled.
        cmbFah.Text = strFah
        cmbGms.Text = strGms
        cmbMes.Text = strMes

        StatusStrip1.Items.Item(0).Text = "" 'Punktkennzeichen
        StatusStrip1.Items.Item(1).Text = GravMessung.dateiname

    End Sub

    Private Sub SpeichernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click, SpeichernToolStripMenuItem.Click
        Dim colF As New Collection

        colF.Clear()
        ' The data is saved under the current file name without asking for one.
        GravMessung.Save(GravMessung.dateiname, GravMessung.veraendert, colF)

        Dim sAntwort As String

        If colF.Count > 0 Then
            sAntwort = "Fehlerliste:" & vbNewLine
            For i = 1 To colF.Count
                sAntwort = sAntwort & vbNewLine & colF.Item(i)
            Next
            MessageBox.Show(sAntwort, "Messdaten speichern", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Save is disabled only after an error-free save; after an error both controls keep their
        ' state so the user can retry.
        SpeichernToolStripMenuItem.Enabled = False
        cmdSave.Enabled = False

        StatusStrip1.Items.Item(0).Text = ""   'Punktkennzeichen
        StatusStrip1.Items.Item(1).Text = GravMessung.dateiname
    End Sub

    Private Sub SpeichernAlsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernAlsToolStripMenuItem.Click
        Dim colF As New Collection

        colF.Clear()
        ' Cancel leaves the data unsaved and the current file name as it is.
        If diaSave.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' The new name is taken before saving, so it stays current even if Save then reports
        ' errors.
        GravMessung.dateiname = diaSave.FileName
        GravMessung.Save(GravMessung.dateiname, GravMessung.veraendert, colF)

        Dim sAntwort As String

        If colF.Count > 0 Then
            sAntwort = "Fehlerliste:" & vbNewLine
            For i = 1 To colF.Count
                sAntwort = sAntwort & vbNewLine & colF.Item(i)
            Next
            MessageBox.Show(sAntwort, "Messdaten speichern", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SpeichernToolStripMenuItem.Enabled = False
        cmdSave.Enabled = False

        StatusStrip1.Items.Item(0).Text = "" 'Punktkennzeichen
        StatusStrip1.Items.Item(1).Text = GravMessung.dateiname
    End Sub

    Private Sub NeuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNeu.Click, NeuToolStripMenuItem.Click
        StatusStrip1.Items.Item(0).Text = "" 'Punktkennzeichen
        StatusStrip1.Items.Item(1).Text = ""
        ' Cancel or an empty file name ends the handler before the data is cleared or the layout
        ' changes; the status bar has already been cleared.
        If diaSave.ShowDialog <> Windows.Forms.DialogResult.OK OrElse diaSave.FileName = "" Then
            Exit Sub
        End If
        ' Only the file name is set and the trip list emptied; nothing is written to disk here,
        ' and the cmbFah items are left as they were.
        GravMessung.dateiname = diaSave.FileName
        GravMessung.colFah.Clear()

        DisplayForm("11101", "000001000", "00000000-", "00000000-", "--00-00--")
    End Sub


    Private Sub ÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRead.Click, ÖffnenToolStripMenuItem.Click
        Dim colF As New Collection

        ' Presetting the name with a wildcard makes the dialog list .ms files first.
        diaOpen.FileName = "*.ms"
        ' Cancel leaves the data and the current file name as they are.
        If diaOpen.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' The chosen file is tested before the current data is touched; on failure the earlier
        ' file and data remain.
        GravMessung.TestDatei(diaOpen.FileName, colF)
        Dim sAntwort As String
        Dim i As Integer

        If colF.Count > 0 Then
            sAntwort = "Fehlerliste:" & vbNewLine
            For i = 1 To colF.Count
                sAntwort = sAntwort & vbNewLine & colF.Item(i)
            Next
            MessageBox.Show(sAntwort, "Messdaten testen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Only a file that passed the test becomes the current file.
        GravMessung.dateiname = diaOpen.FileName

        ' After this point the old data is cleared, so a later read error leaves nothing loaded.
        DisplayForm("11101", "101001001", "00000000-", "00000000-", "--00-00--")
        GravMessung.colFah.Clear()
        cmbFah.Items.Clear()

        GravMessung.Read(GravMessung.dateiname, 1, GravMessung.veraendert, colF)

        If colF.Count > 0 Then
            sAntwort = "Fehlerliste:" & vbNewLine
            For i = 1 To colF.Count
                sAntwort = sAntwort & vbNewLine & colF.Item(i)
            Next
            MessageBox.Show(sAntwort, "Messdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        cmbFah.Items.Clear()
        For Each fah As Object In GravMessung.colFah
            cmbFah.Items.Add(fah.bezeichnung)
        Next

        StatusStrip1.Items.Item(0).Text = "" 'Punktkennzeichen
        StatusStrip1.Items.Item(1).Text = GravMessung.dateiname

        StandSave()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        ' Without unsaved changes the form closes at once; with changes, No closes without saving
        ' and Cancel keeps the form open.
        If GravMessung.veraendert = True Then
            Dim iAnswer As Integer
            iAnswer = MessageBox.Show("Die Daten sind noch nicht gespeichert." & vbNewLine & "Soll sie jetzt gespeichert werden?", "Messdatendatei speichern", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            If iAnswer = DialogResult.Cancel Then Exit Sub
            If iAnswer = DialogResult.Yes Then
                ' Errors go into the form-level colFehler collection, which is not emptied here,
                ' and any entry in it keeps the form open.
                GravMessung.Save(GravMessung.dateiname, GravMessung.veraendert, colFehler)
                If colFehler.Count > 0 Then
                    Dim sAntwort As String

                    sAntwort = "Fehlerliste:" & vbNewLine
                    For i = 1 To colFehler.Count
                        sAntwort = sAntwort & vbNewLine & colFehler.Item(i)
                    Next
                    MessageBox.Show(sAntwort, "Messdaten speichern", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        End If
        Me.Close()
    End Sub

    Private Sub MessfahrtBearbeitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFahEdit.Click, MessfahrtBearbeitenToolStripMenuItem.Click
        ' The three edit handlers differ only in their DisplayForm strings: the section being
        ' edited gets "1-1-1111" and, for the trip and gravimeter edits, the other sections get
        ' patterns starting with "--0"; the first string "-----" is the same in all three.
        DisplayForm("-----", "1-1-1111", "--0--101", "--0--000", "--0--00-")
        ' As after opening a file, the current state is stored after each switch of edit section.
        StandSave()
    End Sub

    Private Sub GravimeterBearbeitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGmsEdit.Click, GravimeterBearbeitenToolStripMenuItem.Click
        DisplayForm("-----", "--0-1001", "1-1-1111", "--0--100", "--0--00-")
        StandSave()
    End Sub

    Private Sub MessungBearbeitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMesEdit.Click, MessungBearbeitenToolStripMenuItem.Click
        DisplayForm("-----", "--0-1001", "--0-1001", "1-1-1111", "--1--11-")
        StandSave()
    End Sub



    Private Sub OptionenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionenToolStripMenuItem1.Click
        'Optionen anzeigen und beschreiben
        FrmOptionen.ShowDialog()
    End Sub

    Private Sub InfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem.Click
        ' The info dialog is also modal and blocks the main form until closed.
        frmInfo.ShowDialog()
    End Sub

End Class
