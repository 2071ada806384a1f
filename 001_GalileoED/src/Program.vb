' Handles the main window's commands for testing a measurement, plotting run drift and gravimeter
' drift, and importing CG5 or CG6 data. The test and drift commands first make sure point data
' (.ps) and manufacturer calibration data (.gs) are loaded into the shared GravPunkte and GravHT
' collections. They ask for a file only when a collection is still empty. Readings are then
' corrected with factors read from the options form, and the drift commands hand the run,
' measurement, points and calibration to frmDrift before drawing on it. The module at the end
' holds shared ini settings and version data.
Imports System
Imports System.IO
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.Application
Imports VB = Microsoft.VisualBasic

Imports System.Security.Cryptography



Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Corrects every reading of the current measurement glbMes with the options' factors and the
    ''' point's gradient, then redraws grdAbl.
    ''' </summary>
    Private Sub CmdMesTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMesTest.Click, MessungTestenToolStripMenuItem.Click

        Dim gravPkt As New clsGravPunkt
        Dim HT As New clsGravHT
        Dim Abl As New ClsGravAblesung
        Dim gradiente As Double = 0
        Dim meldung As String
        Dim kolFehler As New Collection
        Dim i As Integer
        ' The later checks override the earlier ones. If RadioButton2 and optGezeitenEtgtab are
        ' both checked, method goes "DLL" then "ETGTABEXE". With none checked, the default
        ' "ETERNAEXE" stays.
        Dim method As String = "ETERNAEXE"
        If FrmOptionen.RadioButton2.Checked = True Then method = "DLL"
        If FrmOptionen.optGezeitenEtgtab.Checked = True Then method = "ETGTABEXE"
        If FrmOptionen.optGezeitenETERNA.Checked = True Then method = "ETERNAEXE"

        ' Point data is read only while the collection is empty, so later commands reuse what an
        ' earlier one loaded without asking again.
        If GravPunkte.colGravPunkte.Count = 0 Then
            '1. Punkte einlesen
            GravPunkte.colGravPunkte.Clear()
            ' The dialog opens in the folder of the current measurement file.
            diaOpen.InitialDirectory = Path.GetDirectoryName((GravMessung.dateiname))
            diaOpen.Title = "Punktdatendatei lesen..."
            diaOpen.Filter = "Punktdateien (*.ps)|*.ps|Alle Dateien (*.*)|*.*"
            diaOpen.FileName = "*.ps"
            diaOpen.ShowDialog()
            GravPunkte.dateiname = diaOpen.FileName
            ' Read adds one text per problem to kolFehler.
            GravPunkte.Read(GravPunkte.dateiname, 1, kolFehler)
            ' Any read error stops the command before readings are corrected, so they keep their
            ' previous values.
            If kolFehler.Count > 0 Then
                meldung = "Fehlerliste:" + vbCrLf
                For i = 1 To kolFehler.Count
                    ' VB Collection items are numbered from 1, hence 1 To Count.
                    meldung = meldung & vbCrLf & kolFehler.Item(i)
                Next
                MessageBox.Show(meldung, "Punktdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Calibration data is needed in every case. It is read only while its collection is empty,
        ' with the same abort on errors.
        If GravHT.colGravHT.Count = 0 Then
            'Herstellereichung suchen
            GravHT.colGravHT.Clear()
            diaOpen.Title = "Herstellereichdatei lesen..."
            diaOpen.Filter = "Herstellereichdateien (*.gs)|*.gs|Alle Dateien (*.*)|*.*"
            diaOpen.FileName = "*.gs"
            diaOpen.ShowDialog()
            GravHT.dateiname = diaOpen.FileName
            GravHT.Read(GravHT.dateiname, 1, kolFehler)
            If kolFehler.Count > 0 Then
                meldung = "Fehlerliste:" + vbCrLf
                For i = 1 To kolFehler.Count
                    meldung = meldung & vbCrLf & kolFehler.Item(i)
                Next
                MessageBox.Show(meldung, "Herstellereichdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' GetPunkt fills gravPkt from the loaded points, using the point number of the current
        ' measurement.
        gravPkt.pkz = glbMes.indexP
        GravPunkte.GetPunkt(gravPkt)
        ' A gradient stored on the point wins over the options value. Commas become dots because
        ' Val reads only a dot as decimal separator: "0,3086" turns into "0.3086", i.e. 0.3086,
        ' while Val("0,3086") stops at the comma and returns 0.
        If gravPkt.gradiente = "" Then
            gradiente = Val(FrmOptionen.txtFreiluftgradiente.Text.Replace(",", "."))
        Else
            gradiente = Val(gravPkt.gradiente.Replace(",", "."))
        End If

        ' The calibration block is picked by gravimeter type, gravimeter name and the date of the
        ' run.
        HT.typ = glbGms.typ
        HT.nummer = glbGms.bezeichnung
        HT.datum = glbFah.datum
        GravHT.GetBlock(HT)
        For Each Abl In glbMes.colAblesungen
            ' CDbl parses the options text with the current culture, unlike Val above, and throws
            ' on text it cannot read. Errors of the correction go to the form-level colFehler, not
            ' kolFehler.
            Abl.Korrektur(colFehler, gradiente, CDbl(FrmOptionen.txtLuftdruckfaktor.Text), CDbl(FrmOptionen.txtGravimeterfaktor.Text),
                                FrmOptionen.chkGezeitenreduktion.Checked, method, Abl.korrWert, glbFah, glbGms, glbMes, gravPkt, HT)
        Next

        ' Refreshes the grid so the new correction values are shown.
        glbMes.ShowAbl(grdAbl)

    End Sub

    ''' <summary>
    ''' Re-corrects the whole run for one gravimeter and draws its drift on frmDrift.
    ''' </summary>
    Private Sub MessfahrtdriftToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFahDrift.Click, MessfahrtdriftToolStripMenuItem.Click

        ' maxv, PKZ and rand are read before maxv is set to 0.5 further down, so the drawing call
        ' gets the value frmDrift held before this command.
        Dim g As Graphics = frmDrift.CreateGraphics
        Dim maxv As Double = frmDrift.maxv
        Dim PKZ As Boolean = frmDrift.PKZ
        Dim rand As Double = frmDrift.rand
        Dim meldung As String = ""
        Dim method As String = "ETERNAEXE"
        If FrmOptionen.RadioButton2.Checked = True Then method = "DLL"
        If FrmOptionen.optGezeitenEtgtab.Checked = True Then method = "ETGTABEXE"
        If FrmOptionen.optGezeitenETERNA.Checked = True Then method = "ETERNAEXE"

        Dim kolFehler As New Collection
        ' Point data is only loaded when tide reduction is switched on. Calibration data below is
        ' loaded in any case.
        If FrmOptionen.chkGezeitenreduktion.Checked = True Then
            If GravPunkte.colGravPunkte.Count = 0 Then
                '1. Punkte einlesen
                GravPunkte.colGravPunkte.Clear()
                diaOpen.InitialDirectory = Path.GetDirectoryName((GravMessung.dateiname))
                diaOpen.Title = "Punktdatendatei lesen..."
                diaOpen.Filter = "Punktdateien (*.ps)|*.ps|Alle Dateien (*.*)|*.*"
                diaOpen.FileName = "*.ps"
                diaOpen.ShowDialog()
                GravPunkte.dateiname = diaOpen.FileName
                GravPunkte.Read(GravPunkte.dateiname, 1, kolFehler)
                If kolFehler.Count > 0 Then
                    meldung = "Fehlerliste:" + vbCrLf
                    For i As Integer = 1 To kolFehler.Count
                        meldung = meldung & vbCrLf & kolFehler.Item(i)
                    Next
                    MessageBox.Show(meldung, "Punktdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        End If

        If GravHT.colGravHT.Count = 0 Then
            'Herstellereichung suchen
            GravHT.colGravHT.Clear()
            diaOpen.InitialDirectory = Path.GetDirectoryName((GravMessung.dateiname))
            diaOpen.Title = "Herstellereichdatei lesen..."
            diaOpen.Filter = "Herstellereichdateien (*.gs)|*.gs|Alle Dateien (*.*)|*.*"
            diaOpen.FileName = "*.gs"
            diaOpen.ShowDialog()
            GravHT.dateiname = diaOpen.FileName
            GravHT.Read(GravHT.dateiname, 1, kolFehler)
            If kolFehler.Count > 0 Then
                meldung = "Fehlerliste:" + vbCrLf
                For i As Integer = 1 To kolFehler.Count
                    meldung = meldung & vbCrLf & kolFehler.Item(i)
                Next
                MessageBox.Show(meldung, "Herstellereichdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Without a current gravimeter, the first device of the run is used, both as the default
        ' name in the input box and for the plot.
        If glbGms Is Nothing Then
            glbGms = glbFah.colGeräte.Item(1)
        End If

        'Bug2: Messdaten neu korrigieren: grav1 etabliert jetzt nur das verwendete Gravimeter
        frmDrift.grav1 = InputBox("Bezeichnung des Gravimeters", "Messfahrtdrift", glbGms.bezeichnung)

        'Bug2 Sicherheitshalber jetzt die Messung neu korrigieren
        glbFah.Korrektur(kolFehler, glbFah.bezeichnung, CDbl(FrmOptionen.txtFreiluftgradiente.Text), CDbl(FrmOptionen.txtLuftdruckfaktor.Text),
            FrmOptionen.chkGezeitenreduktion.Checked, method, CDbl(FrmOptionen.txtGravimeterfaktor.Text), GravMessung, GravPunkte, GravHT)

        ' frmDrift stores the plot kind (1 for run drift, 2 for gravimeter drift), its scale and
        ' references to the shared run, measurement, point and calibration data.
        frmDrift.Show()
        frmDrift.Text = "GalileoED - Messfahrtdrift"
        frmDrift.art = 1
        frmDrift.maxv = 0.5
        frmDrift.fah = glbFah
        frmDrift.mes = GravMessung
        frmDrift.pkt = GravPunkte
        frmDrift.ht = GravHT

        ' The chosen gravimeter name and the tide flag decide which readings are drawn. A True
        ' result only triggers a beep.
        If glbFah.Messfahrtdrift(kolFehler, g, FrmOptionen.chkGezeitenreduktion.Checked, frmDrift.Width, frmDrift.Height, glbFah, frmDrift.grav1, GravMessung, GravPunkte, GravHT, maxv, rand, PKZ) Then
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' Compares the drift of two gravimeters measured on the same run and draws it on frmDrift.
    ''' </summary>
    Private Sub GravimeterdriftToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGmsDrift.Click, GravimeterdriftToolStripMenuItem.Click

        Dim g As Graphics = frmDrift.CreateGraphics
        Dim maxv As Double = frmDrift.maxv
        Dim PKZ As Boolean = frmDrift.PKZ
        Dim meldung As String = ""

        Dim kolFehler As New Collection
        Dim method As String = "ETERNAEXE"
        If FrmOptionen.RadioButton2.Checked = True Then method = "DLL"
        If FrmOptionen.optGezeitenEtgtab.Checked = True Then method = "ETGTABEXE"
        If FrmOptionen.optGezeitenETERNA.Checked = True Then method = "ETERNAEXE"

        ' At least two devices are required. With fewer, the command stops before any file dialog
        ' or correction.
        If glbFah.colGeräte.Count < 2 Then
            meldung = "In der aktuelle Messfahrt wurde nur mit einem Gravimeter gemessen."
            meldung = meldung + " Eine Auswertung ist nicht möglich. Abbruch."
            MessageBox.Show(meldung, "Punktdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Point data is loaded here regardless of the tide setting, unlike in the run drift
        ' command.
        If GravPunkte.colGravPunkte.Count = 0 Then
            '1. Punkte einlesen
            GravPunkte.colGravPunkte.Clear()
            diaOpen.InitialDirectory = Path.GetDirectoryName((GravMessung.dateiname))
            diaOpen.Title = "Punktdatendatei lesen..."
            diaOpen.Filter = "Punktdateien (*.ps)|*.ps|Alle Dateien (*.*)|*.*"
            diaOpen.FileName = "*.ps"
            diaOpen.ShowDialog()
            GravPunkte.dateiname = diaOpen.FileName
            GravPunkte.Read(GravPunkte.dateiname, 1, kolFehler)
            If kolFehler.Count > 0 Then
                meldung = "Fehlerliste:" + vbCrLf
                For i As Integer = 1 To kolFehler.Count
                    meldung = meldung & vbCrLf & kolFehler.Item(i)
                Next
                MessageBox.Show(meldung, "Punktdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        If GravHT.colGravHT.Count = 0 Then
            'Herstellereichung suchen
            GravHT.colGravHT.Clear()
            diaOpen.InitialDirectory = Path.GetDirectoryName((GravMessung.dateiname))
            diaOpen.Title = "Herstellereichdatei lesen..."
            diaOpen.Filter = "Herstellereichdateien (*.gs)|*.gs|Alle Dateien (*.*)|*.*"
            diaOpen.FileName = "*.gs"
            diaOpen.ShowDialog()
            GravHT.dateiname = diaOpen.FileName
            GravHT.Read(GravHT.dateiname, 1, kolFehler)
            If kolFehler.Count > 0 Then
                meldung = "Fehlerliste:" + vbCrLf
                For i As Integer = 1 To kolFehler.Count
                    meldung = meldung & vbCrLf & kolFehler.Item(i)
                Next
                MessageBox.Show(meldung, "Herstellereichdaten lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' The names of the run's first two devices are offered as defaults. The user may type
        ' others, and those typed names are what the drift call receives.
        frmDrift.grav1 = InputBox("Bezeichnung von Gravimeter Nr. 1", "Gravimeterdrift", glbFah.colGeräte.Item(1).bezeichnung)
        frmDrift.grav2 = InputBox("Bezeichnung von Gravimeter Nr. 2", "Gravimeterdrift", glbFah.colGeräte.Item(2).bezeichnung)
        'Bug2 Sicherheitshalber jetzt die Messung neu korrigieren

        glbFah.Korrektur(kolFehler, glbFah.bezeichnung, CDbl(FrmOptionen.txtFreiluftgradiente.Text), CDbl(FrmOptionen.txtLuftdruckfaktor.Text),
            FrmOptionen.chkGezeitenreduktion.Checked, method, CDbl(FrmOptionen.txtGravimeterfaktor.Text), GravMessung, GravPunkte, GravHT)

        frmDrift.Show()
        frmDrift.Text = "GalileoED - Gravimeterdrift"
        ' Plot kind 2 with scale 1, where run drift uses kind 1 with scale 0.5.
        frmDrift.art = 2
        frmDrift.maxv = 1
        frmDrift.fah = glbFah
        frmDrift.mes = GravMessung
        frmDrift.pkt = GravPunkte
        frmDrift.ht = GravHT

        ' Like the run drift call, but with two gravimeter names and without tide flag or margin.
        If glbFah.Gravimeterdrift(kolFehler, g, frmDrift.Width, frmDrift.Height, glbFah, frmDrift.grav1, frmDrift.grav2, GravMessung, GravPunkte, GravHT, maxv, PKZ) Then
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' Opens the CG6 import form without blocking the main window.
    ''' </summary>
    Private Sub ImportCG6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportCG6.Click
        frmImport.Show()
    End Sub

    Private Sub ImportCG5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportCG5.Click
        ' cg5.exe must sit in the same folder as the running executable. Path.Combine, because Mono
        ' takes the program folder of the started converter from this path.
        Dim application As String = Path.Combine(Path.GetDirectoryName(
                                    System.Windows.Forms.Application.ExecutablePath), "cg5.exe")

        ' A missing converter is only recorded in colFehler; no message is shown at this point.
        If Not File.Exists(application) Then
            colFehler.Add("Datei CG5.EXE im Verzeichnis der Anwendung nicht gefunden")
            Exit Sub
        End If

        Dim proc As System.Diagnostics.Process
        proc = New System.Diagnostics.Process()

        proc.StartInfo.FileName = application
        proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        ' The menu this was chosen from lets the mouse go only once its closing is handled, so that
        ' is done before the wait; else no window could be clicked until the converter ends.
        System.Windows.Forms.Application.DoEvents()
        ' WaitForExit blocks the UI thread until the converter ends. Close then frees the process
        ' handle.
        proc.Start()
        proc.WaitForExit()
        proc.Close()
    End Sub

End Class

''' <summary>
''' Members here are shared by the whole program.
''' </summary>
Public Module Globales
    ''' <summary>
    ''' Ini is created on first use of the module, with the file name GalileoED.ini.
    ''' </summary>
    Public Ini As ClsIni = New ClsIni("GalileoED.ini")
    Public Versionen As New ClsVersionen

End Module
