<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The editor used through its own forms, as started from the program folder.</summary>
Public Class FrmMainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own folder
    ''' under the temporary folder, named with a fresh GUID, and can change its copies of the
    ''' example files freely.
    ''' </summary>
    Private ReadOnly ordner As String = Path.Combine(Path.GetTempPath(), "galileoedtest_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly ms As String = Path.Combine(ordner, "beispiel.ms")
    Private ReadOnly ps As String = Path.Combine(ordner, "beispiel.ps")
    Private ReadOnly gs As String = Path.Combine(ordner, "beispiel.gs")
    ''' <summary>
    ''' The tests read this file to see what the program stored, such as the "Aktuell Datei" key
    ''' that StandSave writes under Optionen. Several tests also overwrite it before Starte, so that
    ''' the form reads the options given there.
    ''' </summary>
    Private ReadOnly ini As String = Path.Combine(ordner, "config", "DalsaNix Köln", "GalileoED.ini")

    ''' <summary>
    ''' The folder must exist before the example files are copied into it. Einstellungen and Starten
    ''' run last, so each test starts from these copies and the program folder; a test may call
    ''' Starten again before its first Starte.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(ordner)
        ' The measurement, point and calibration examples and the CG-6 export are copied, because
        ' tests edit, append to and overwrite them.
        For Each datei In {"beispiel.ms", "beispiel.ps", "beispiel.gs", "cg6_beispiel.txt"}
            File.Copy(Path.Combine(Testordner, datei), Path.Combine(ordner, datei))
        Next
        Einstellungen(Path.Combine(ordner, "config"))
        Starten(Programmordner)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The options and the drift window are the program's default instances: a fresh one per test.
        Optionen.Dispose()
        ' Disposing the default instance makes the next access through My.Forms build a new form,
        ' so options set or read in one test do not carry into the next.
        Drift.Dispose()
    End Sub

    ''' <summary>
    ''' Tests set check boxes and texts on this instance directly between two evaluations, and the
    ''' next evaluation follows them, as MessungTestenMitGezeitenNachEtgtabUndEterna shows by
    ''' switching to ETERNA and then turning the reduction off.
    ''' </summary>
    Private Shared ReadOnly Property Optionen As GalileoED.FrmOptionen
        Get
            Return GalileoED.My.MyProject.Forms.FrmOptionen
        End Get
    End Property

    ''' <summary>
    ''' After a drift command the window's fields (fah, grav1, grav2, mes, pkt, ht, maxv, rand,
    ''' colFehler) are passed back into the drawing methods, so a test can draw the same plot into
    ''' its own bitmap.
    ''' </summary>
    Private Shared ReadOnly Property Drift As GalileoED.frmDrift
        Get
            Return GalileoED.My.MyProject.Forms.frmDrift
        End Get
    End Property

    ''' <summary>
    ''' Each call gives a new main form that has been shown, with its file dialogs pointed at the
    ''' test folder, and Dialoge.Abarbeiten runs once before the form is returned.
    ''' </summary>
    Private Function Starte() As FrmMain
        Dim f As New FrmMain
        ' Mono's file dialog hangs when the last folder it used is gone; a folder given avoids that.
        f.diaOpen.InitialDirectory = ordner
        ' The save dialog gets the same folder, for the same reason as the open dialog.
        f.diaSave.InitialDirectory = ordner
        f.Show()
        Dialoge.Abarbeiten()
        Return f
    End Function

    ''' <summary>
    ''' The name is queued before the click, so it is already waiting when the click shows the open
    ''' dialog.
    ''' </summary>
    Private Sub Oeffnen(f As FrmMain, dialoge As Dialoge, datei As String)
        dialoge.Dateinamen.Enqueue(datei)
        f.cmdRead.PerformClick()
    End Sub

    ''' <summary>Chooses run, gravimeter and measurement in the three combos, as the user does.</summary>
    Private Sub Waehle(f As FrmMain, fahrt As String, Optional geraet As String = Nothing, Optional messung As String = Nothing)
        ' The run is set first, because the gravimeter and measurement combos only list the
        ' entries of the selected run and gravimeter.
        f.cmbFah.SelectedItem = fahrt
        If geraet IsNot Nothing Then f.cmbGms.SelectedItem = geraet
        If messung IsNot Nothing Then f.cmbMes.SelectedItem = messung
    End Sub

    ''' <summary>Types a value into a grid cell and leaves the grid, as the user does.</summary>
    Private Sub Eintragen(f As FrmMain, grid As DataGridView, zeile As Integer, spalte As Integer, wert As String)
        ' The grid becomes the active control first, so that the cell edit and the later change of
        ' focus take place as after a user's click into it.
        f.ActiveControl = grid
        grid.CurrentCell = grid.Rows(zeile).Cells(spalte)
        ' BeginEdit(True) selects the cell's text, and setting the editing control's text replaces
        ' it. EndEdit then commits the value. A decimal comma typed here, as in "1008,4", appears
        ' as "1008.4" in the saved file, as NeuMitFahrtGeraetMessungUndAblesung expects.
        grid.BeginEdit(True)
        grid.EditingControl.Text = wert
        grid.EndEdit()
        ' Focus moves to the run combo, so the grid is left as when the user clicks elsewhere.
        f.ActiveControl = f.cmbFah
    End Sub

    ''' <summary>
    ''' The lines come back without line ends, so tests can compare them with arrays of lines or
    ''' take single fields by Split.
    ''' </summary>
    Private Function Inhalt(datei As String) As String()
        Return File.ReadAllLines(datei)
    End Function

    ''' <summary>Writes run 1 of the example, measured again with a second gravimeter G-124 whose first
    ''' reading is 0.010 higher, to <paramref name="ziel"/>, opens it and asks for the drift of G-123
    ''' against <paramref name="grav2"/>.</summary>
    Private Sub GravimeterdriftZweierGeraete(f As FrmMain, dialoge As Dialoge, ziel As String, grav2 As String)
        ' Keeps [5], run 1's [F] and all of run 1's lines up to the [F] of Fahrt2.
        Dim zeilen = Inhalt(ms).TakeWhile(Function(z) Not z.StartsWith("[F],Fahrt2")).ToList()
        zeilen(1) = "[F],Fahrt1,15.03.2021,-1,0,Mustermann,2"
        ' Skip(2) leaves out [5] and [F], so the [G] block and all its measurements are copied
        ' once more. Their [G] becomes G-124, and each ",462," becomes ",472,": a dial of 462
        ' thousandths read as 472, which is 0.010 mGal higher, the same split as Zaehlwerk uses.
        zeilen.AddRange(zeilen.Skip(2).Select(Function(z) If(z.StartsWith("[G]"), "[G],LCR,G-124,1", z.Replace(",462,", ",472,"))).ToList())
        File.WriteAllLines(ziel, zeilen)
        Oeffnen(f, dialoge, ziel)
        Waehle(f, "Fahrt1", "G-123")
        ' The point file and then the calibration file are queued in the order in which the drift
        ' command asks for them. The two input texts name gravimeter 1 and gravimeter 2.
        dialoge.Dateinamen.Enqueue(ps)
        dialoge.Dateinamen.Enqueue(gs)
        dialoge.Eingaben.Enqueue("G-123")
        dialoge.Eingaben.Enqueue(grav2)
        f.GravimeterdriftToolStripMenuItem.PerformClick()
        ' Abarbeiten runs after the click, so the drift window has been shown before the caller
        ' looks at it.
        Dialoge.Abarbeiten()
    End Sub

    <Fact>
    Public Sub StartOeffnetDieDateiDerKommandozeile()
        Starten(Programmordner, ms)
        Using dialoge As New Dialoge, f = Starte()
            ' No message box while starting shows that the file given on the command line was read
            ' without errors.
            Assert.Empty(dialoge.Texte)
            Assert.StartsWith("GalileoED  (", f.Text)
            Assert.Equal(New Size(855, 385), f.ClientSize)
            Assert.Equal({"Fahrt1", "Fahrt2"}, f.cmbFah.Items.Cast(Of String))
            ' The second status strip item shows the path of the open file. The first item holds
            ' the modified flag that Statusanzeige writes.
            Assert.Equal(ms, f.StatusStrip1.Items(1).Text)
            ' Statusanzeige calls StandSave on every status change, so opening the file already
            ' stores its path in the ini file.
            Assert.Contains("Aktuell Datei=" & ms, File.ReadAllText(ini))
        End Using
    End Sub

    <Fact>
    Public Sub OeffnenUndSpeichernAlsBehaltenDenInhalt()
        Dim kopie = Path.Combine(ordner, "kopie.ms")
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Assert.Equal({"Fahrt1", "Fahrt2"}, f.cmbFah.Items.Cast(Of String))
            dialoge.Dateinamen.Enqueue(kopie)
            f.SpeichernAlsToolStripMenuItem.PerformClick()
            Assert.Empty(dialoge.Texte)
        End Using
        ' The files are compared after the form is disposed. Opening and then saving under a new
        ' name with no edits must give back the same text byte for byte.
        Assert.Equal(File.ReadAllText(ms), File.ReadAllText(kopie))
    End Sub

    <Fact>
    Public Sub WeiterStelltLetzteDateiUndAuswahlWiederHer()
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            ' Each change of selection in the combos is stored in the ini file under the keys that
            ' StandRead reads back.
            Waehle(f, "Fahrt2", "G-123", "Messung Nr.4")
        End Using
        Using dialoge As New Dialoge, f = Starte()
            ' The second form has opened no file. Weiter takes the last file, run and measurement
            ' from the ini file and shows them again.
            f.WeiterToolStripMenuItem.PerformClick()
            Assert.Equal("Fahrt2", f.cmbFah.Text)
            Assert.Equal("Messung Nr.4", f.cmbMes.Text)
            ' Row 1 of the measurement grid holds the point number and row 0 the name. Row 7 is
            ' field 8 of the [M] line and row 8 is field 9.
            Assert.Equal("1234500002", f.grdMes.Rows(1).Cells(1).Value)
            ' Column 1 of the readings' grid is the time of the reading, which is field 1 of an
            ' [A] line.
            Assert.Equal("09:30:00", f.grdAbl.Rows(0).Cells(1).Value)
            Assert.Equal(ms, f.StatusStrip1.Items(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub BeendenFragtUndSpeichert()
        Dim vorher = Inhalt(ms)
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.2")
            ' The added reading sets the modified flag, so closing must ask whether to save.
            f.cmdAblAdd.PerformClick()
            ' The queued answer Yes stands for the user's reply, so closing saves first and then
            ' hides the form.
            dialoge.Antworten.Enqueue(DialogResult.Yes)
            f.BeendenToolStripMenuItem.PerformClick()
            Assert.Equal({"Die Daten sind noch nicht gespeichert." & vbNewLine & "Soll sie jetzt gespeichert werden?"}, dialoge.Texte)
            Assert.False(f.Visible)
        End Using
        ' The new reading follows the two of measurement 2, with its counter.
        Dim zeilen = Inhalt(ms)
        Assert.Equal(vorher.Take(9), zeilen.Take(9))
        ' Field 13 of the [M] line is the counter. In the CG-6 import's line ending in
        ' "0.012,3876" it is 3876. A new reading takes the current time, that counter, a dial of 0
        ' and a last field of 0.
        Assert.Matches("^\[A\],\d\d:\d\d:\d\d," & vorher(6).Split(","c)(13) & ",0,0$", zeilen(9))
        Assert.Equal(vorher.Skip(9), zeilen.Skip(10))
    End Sub

    <Fact>
    Public Sub NeuMitFahrtGeraetMessungUndAblesung()
        Dim neu = Path.Combine(ordner, "neu.ms")
        Using dialoge As New Dialoge, f = Starte()
            dialoge.Dateinamen.Enqueue(neu)
            ' The queued name is the target of New, so the next save writes to it without a
            ' dialog.
            f.cmdNeu.PerformClick()
            dialoge.Eingaben.Enqueue("Fahrt3")
            f.MessfahrtHinzufügenToolStripMenuItem.PerformClick()
            dialoge.Eingaben.Enqueue("G-200")
            f.cmdGmsAdd.PerformClick()
            f.MessungHinzufügenToolStripMenuItem.PerformClick()
            Assert.Equal("Messung Nr.1", f.cmbMes.Text)
            Eintragen(f, f.grdMes, 1, 1, "1234500001")
            ' Row 7 becomes field 8 and row 8 field 9 of the [M] line, each written with a point
            ' in place of the comma typed here.
            Eintragen(f, f.grdMes, 7, 1, "1008,4")
            Eintragen(f, f.grdMes, 8, 1, "0,21")
            f.AblesungHinzufügenToolStripMenuItem.PerformClick()
            Eintragen(f, f.grdAbl, 0, 1, "09:15:00")
            Eintragen(f, f.grdAbl, 0, 2, "512")
            f.cmdSave.PerformClick()
            Assert.Empty(dialoge.Texte)
        End Using
        Dim zeilen = Inhalt(neu)
        Assert.Equal(5, zeilen.Length)
        Assert.Equal("[5]", zeilen(0))
        ' The new run gets the current date, zeros for the next two fields, an empty field after
        ' them and 0 as the last field.
        Assert.Matches("^\[F\],Fahrt3,\d\d\.\d\d\.\d{4},0,0,,0$", zeilen(1))
        Assert.Equal("[G],LCR,G-200,1", zeilen(2))
        ' The second field of the [M] line stays empty for a measurement made in the editor. The
        ' CG-6 import writes 0 there.
        Assert.Equal("[M],,""Messung Nr.1"",1,1234500001,,,,1008.4,0.21,,,1,0", zeilen(3))
        ' A reading typed in the grid is stored as time, counter 0, the dial typed (512) and 0.
        Assert.Equal("[A],09:15:00,0,512,0", zeilen(4))

        ' The new file opens again.
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, neu)
            Assert.Empty(dialoge.Texte)
            ' Reopening the saved file gives no message, so the file written for a new run passes
            ' the same format checks as any other.
            Assert.Equal({"Fahrt3"}, f.cmbFah.Items.Cast(Of String))
        End Using
    End Sub

    ''' <summary>Cancels a file dialog with its Cancel button, as the user does.</summary>
    Private Shared Sub Abbrechen(o As Form)
        ' Uses reflection on private fields of the WinForms file dialog: the dialog form's "owner"
        ' leads to the FileDialog, and that holds the Cancel button, which is then clicked.
        Dim privat = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim dialog = o.GetType().GetField("owner", privat).GetValue(o)
        CType(GetType(FileDialog).GetField("cancelButton", privat).GetValue(dialog), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub AbbrechenUndAbgelehnteDateiBehaltenDenDateinamen()
        Dim kaputt = Path.Combine(ordner, "kaputt.ms")
        File.WriteAllLines(kaputt, {"[5]", "[F],Fahrt1"})
        Dim kopie = Path.Combine(ordner, "kopie.ms")
        Dim vorher = Inhalt(ms)
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            ' From here on, each form of type DialogForm that is shown is handed to Abbrechen, so
            ' file dialogs that find no queued name are cancelled.
            dialoge.Bei("DialogForm") = AddressOf Abbrechen
            ' Save as and open, both cancelled, then a file that fails the test.
            f.SpeichernAlsToolStripMenuItem.PerformClick()
            f.cmdRead.PerformClick()
            Assert.Empty(dialoge.Texte)
            ' The rejected file gives exactly one message and replaces nothing. The data and the
            ' file name of ms stay in place.
            Oeffnen(f, dialoge, kaputt)
            Assert.Single(dialoge.Texte)
            ' A change saved goes to the file opened first.
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.2")
            f.cmdAblAdd.PerformClick()
            f.cmdSave.PerformClick()
            ' The save after the rejected open still goes to ms, which the status strip shows.
            Assert.Equal(ms, f.StatusStrip1.Items(1).Text)
            ' After a save under a new name, a cancelled New keeps the data.
            dialoge.Dateinamen.Enqueue(kopie)
            f.SpeichernAlsToolStripMenuItem.PerformClick()
            f.cmdNeu.PerformClick()
            Assert.Equal({"Fahrt1", "Fahrt2"}, f.cmbFah.Items.Cast(Of String))
            Assert.Single(dialoge.Texte)
        End Using
        ' The rejected file is never written, so its two lines are left as they were.
        Assert.Equal({"[5]", "[F],Fahrt1"}, Inhalt(kaputt))
        ' ms grew by exactly the one reading added before the save.
        Assert.Equal(vorher.Length + 1, Inhalt(ms).Length)
        ' kopie matches ms, because the save as after the save wrote the same data. The cancelled
        ' New leaves both runs loaded.
        Assert.Equal(Inhalt(ms), Inhalt(kopie))
    End Sub

    <Fact>
    Public Sub WerteBearbeitenUndSpeichern()
        Dim vorher = Inhalt(ms)
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.2")
            Assert.Equal("1234500002", f.grdMes.Rows(1).Cells(1).Value)
            ' Field 8 of the [M] line at index 6, measurement 2, appears in row 7 of the
            ' measurement grid.
            Assert.Equal(vorher(6).Split(","c)(8), f.grdMes.Rows(7).Cells(1).Value)
            Assert.Equal(2, f.grdAbl.RowCount)
            Eintragen(f, f.grdMes, 0, 1, "Messung B")
            Eintragen(f, f.grdMes, 7, 1, "1001,5")
            ' Renaming in row 0 also renames the entry in the measurement combo.
            Assert.Equal("Messung B", f.cmbMes.Text)
            Eintragen(f, f.grdAbl, 1, 3, "0,020")
            ' Editing a run shows the run grid. Its row 4 is field 5 of the [F] line.
            f.cmdFahEdit.PerformClick()
            Eintragen(f, f.grdFah, 4, 1, "Musterfrau")
            f.SpeichernToolStripMenuItem.PerformClick()
            Assert.Empty(dialoge.Texte)
        End Using
        ' The expected file is the old one split at commas, with only the four edited fields
        ' replaced. The name is quoted, and the decimal commas typed are written as points.
        Dim erwartet = vorher.Select(Function(z) z.Split(","c)).ToArray()
        erwartet(1)(5) = "Musterfrau"
        erwartet(6)(2) = """Messung B"""
        erwartet(6)(8) = "1001.5"
        erwartet(8)(4) = "0.020"
        Assert.Equal(erwartet.Select(Function(z) String.Join(",", z)), Inhalt(ms))
    End Sub

    <Fact>
    Public Sub FahrtHinzufuegenNachKlickInAblesung()
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.2")
            ' Focus is in the readings' grid when the run commands run. The grid is hidden
            ' meanwhile, and no message may come of it.
            f.ActiveControl = f.grdAbl
            f.MessfahrtBearbeitenToolStripMenuItem.PerformClick()
            dialoge.Eingaben.Enqueue("Fahrt3")
            f.MessfahrtHinzufügenToolStripMenuItem.PerformClick()
            ' The readings' grid, hidden meanwhile, is left only at the click into the run grid.
            f.ActiveControl = f.grdFah
            Assert.Empty(dialoge.Texte)
            Assert.Equal("Fahrt3", f.cmbFah.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FahrtMessungUndAblesungLoeschen()
        Dim vorher = Inhalt(ms).ToList()
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt2")
            ' Deleting a run removes its [F] and everything up to the next run. Fahrt2 is the last
            ' run, so the rest of the file goes.
            f.MessfahrtLöschenToolStripMenuItem.PerformClick()
            Assert.Equal({"Fahrt1"}, f.cmbFah.Items.Cast(Of String))
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.7")
            f.cmdMesDel.PerformClick()
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.2")
            ' Measurement 1 is chosen right after measurement 2, so its readings are the ones
            ' shown when row 1 is selected.
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.1")
            ' The current cell picks which reading the delete command removes, here the second
            ' reading of measurement 1.
            f.grdAbl.CurrentCell = f.grdAbl.Rows(1).Cells(0)
            f.AblesungLöschenToolStripMenuItem.PerformClick()
            f.cmdSave.PerformClick()
        End Using
        ' Run 2 from its [F] on, measurement 7 with its readings and reading 2 of measurement 1 are gone.
        Dim nr7 = vorher.FindIndex(Function(z) z.Contains("""Messung Nr.7"""))
        ' The expected lines are everything before Fahrt2's [F].
        Dim erwartet = vorher.Take(vorher.FindIndex(Function(z) z.StartsWith("[F],Fahrt2"))).ToList()
        Do
            ' The [M] of measurement 7 is removed, and then each [A] that slides into its place,
            ' until a line of another kind or the end is reached.
            erwartet.RemoveAt(nr7)
        Loop While nr7 < erwartet.Count AndAlso erwartet(nr7).StartsWith("[A]")
        ' Index 5 is the second reading of measurement 1. It lies before measurement 7, so
        ' removing measurement 7 first does not shift it.
        erwartet.RemoveAt(5)
        Assert.Equal(erwartet, Inhalt(ms))
    End Sub

    <Fact>
    Public Sub OeffnenMeldetFehlerhafteZeilen()
        Dim kaputt = Path.Combine(ordner, "kaputt.ms")
        ' Every [G] line loses its fourth element, so each one gives a format error.
        File.WriteAllLines(kaputt, Inhalt(ms).Select(Function(z) If(z.StartsWith("[G]"), "[G],LCR,G-123", z)))
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, kaputt)
            ' The expected message has one part per [G] line, numbered from 1: a [G] at index 2 is
            ' reported as "Zeile: 3". Every other line adds an empty string.
            Dim meldungen = Inhalt(kaputt).Select(Function(z, i) If(z.StartsWith("[G]"), vbNewLine & "Zeile: " & (i + 1) & ". Formatfehler. Es werden 4 Elemente erwartet", ""))
            Assert.Equal({"Fehlerliste:" & vbNewLine & String.Concat(meldungen)}, dialoge.Texte)
            ' A file with format errors loads no run at all.
            Assert.Empty(f.cmbFah.Items)
        End Using
    End Sub

    <Fact>
    Public Sub LoeschenBisZuFahrtOhneGeraetUndGeraetOhneMessung()
        ' An empty run first, and in run 1 a device without measurements before G-123.
        Dim zeilen = Inhalt(ms).ToList()
        ' An empty run goes in before Fahrt1. Fahrt1's [F] is then at index 2, so G-0 at index 3
        ' comes before G-123.
        zeilen.Insert(1, "[F],Leer,14.03.2021,-1,0,Mustermann,0")
        zeilen.Insert(3, "[G],LCR,G-0,1")
        File.WriteAllLines(ms, zeilen)
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123")
            ' Once G-123 is deleted, the only gravimeter left, G-0, is selected, and the
            ' measurement combo has nothing to list.
            f.cmdGmsDel.PerformClick()
            Assert.Equal({"G-0"}, f.cmbGms.Items.Cast(Of String))
            Assert.Equal("G-0", f.cmbGms.Text)
            Assert.Empty(f.cmbMes.Items)
            Waehle(f, "Fahrt2")
            ' Once the last run is deleted, the first remaining run, which has no gravimeters, is
            ' selected.
            f.cmdFahDel.PerformClick()
            Assert.Equal({"Leer", "Fahrt1"}, f.cmbFah.Items.Cast(Of String))
            Assert.Equal("Leer", f.cmbFah.Text)
            Assert.Empty(f.cmbGms.Items)
            Assert.Empty(dialoge.Texte)
        End Using
    End Sub

    <Fact>
    Public Sub MessdateiZeilenMitKommaPunktformUndFehlern()
        ' A name and a remark with a comma are saved and read back.
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.2")
            ' A comma inside a name or remark must not split the field when the file is read back,
            ' since fields are separated by commas.
            Eintragen(f, f.grdMes, 0, 1, "Messung 2, Süd")
            Eintragen(f, f.grdMes, 10, 1, "nass, windig")
            f.SpeichernToolStripMenuItem.PerformClick()
        End Using
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Assert.Empty(dialoge.Texte)
            ' The measurement is chosen by its new name with the comma, which proves the name was
            ' read back as one field.
            Waehle(f, "Fahrt1", "G-123", "Messung 2, Süd")
            Assert.Equal("nass, windig", f.grdMes.Rows(10).Cells(1).Value)
            Assert.Equal(2, f.grdAbl.RowCount)
        End Using

        ' A reading in the dotted form: counter.dial and feedback.
        Dim punkt = Path.Combine(ordner, "punkt.ms")
        File.WriteAllLines(punkt, Inhalt(ms).Select(Function(z, i) If(i = 4, "[A],08:00:00,3456.462,0.010", z)))
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, punkt)
            Assert.Empty(dialoge.Texte)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.1")
            ' The dotted form is split at the point, so "3456.462" gives the dial 462. The last
            ' value goes to column 3.
            Assert.Equal("462", f.grdAbl.Rows(0).Cells(2).Value)
            Assert.Equal("0.010", f.grdAbl.Rows(0).Cells(3).Value)
        End Using

        ' Too few elements, a short time and a stray short line are reported, on opening and
        ' when the last file is taken up again without the test.
        Dim kaputt = Path.Combine(ordner, "kurz.ms")
        ' The first four lines are [5], [F], [G] and [M]. After them come three bad lines, numbers
        ' 5 to 7: too few elements, a time without seconds, and a line of two characters.
        File.WriteAllLines(kaputt, Inhalt(ms).Take(4).Concat({"[A],08:00,3456", "[A],8:00,3456,462,0.010,1", "xy"}))
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, kaputt)
            Assert.Equal({"Fehlerliste:" & vbNewLine & vbNewLine & "Zeile: 5. Formatfehler. Es werden 5 oder 6 Elemente erwartet" &
                          vbNewLine & "Zeile: 6. Formatfehler. Messzeitpunkt 8:00 falsch" &
                          vbNewLine & "Zeile: 7. Formatfehler. Es werden mindestens 3 Zeichen erwartet"}, dialoge.Texte)
        End Using
        ' The rejected file did not become the last file; the one opened before it did.
        File.AppendAllLines(punkt, {"xy"})
        Using dialoge As New Dialoge, f = Starte()
            f.WeiterToolStripMenuItem.PerformClick()
            ' The error names the last line of punkt, whose number is the count of its lines.
            Assert.Equal({"Fehlerliste:" & vbNewLine & vbNewLine & "Zeile: " & Inhalt(punkt).Length & ". Formatfehler. Es werden mindestens 3 Zeichen erwartet"}, dialoge.Texte)
        End Using
    End Sub

    ''' <summary>A copy of the program folder's tide programs (from stubs/), so each test writes its own files.</summary>
    Private Function Programmkopie() As String
        ' Only the ETERNA tree and the two ETGTAB files are copied, each under its relative path,
        ' so tests can change control files without touching the program folder.
        Dim ziel = Path.Combine(ordner, "programm")
        For Each datei In Directory.GetFiles(Programmordner, "*", SearchOption.AllDirectories)
            ' Cuts off the program folder and its separator: "/p/etgtab.exe" under "/p" gives
            ' "etgtab.exe".
            Dim name = datei.Substring(Programmordner.Length + 1)
            If name.StartsWith("et34-x-v80-gnusim") OrElse {"etgtab.exe", "etcpot.uft"}.Contains(name) Then
                Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(ziel, name)))
                File.Copy(datei, Path.Combine(ziel, name))
            End If
        Next
        Return ziel
    End Function

    Private Function Reduziert(f As FrmMain) As Double()
        ' Column 4 of the readings' grid holds the reduced value. It is parsed with the invariant
        ' culture, so a point is taken as the decimal separator.
        Return Enumerable.Range(0, f.grdAbl.RowCount).Select(Function(i) Double.Parse(CStr(f.grdAbl.Rows(i).Cells(4).Value), Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    <Fact>
    Public Sub MessungTestenMitGezeitenNachEtgtabUndEterna()
        Starten(Programmkopie())
        ' The ini file is replaced before the form starts, so that the first evaluation already
        ' uses ETGTAB with the tide reduction on.
        File.WriteAllText(ini, "[Optionen]" & vbLf & "Gezeitenreduktion=1" & vbLf & "Gezeitenberechnung=ETGTAB" & vbLf)
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.3")
            dialoge.Dateinamen.Enqueue(ps)
            dialoge.Dateinamen.Enqueue(gs)
            f.MessungTestenToolStripMenuItem.PerformClick()
            Dim etgtab = Reduziert(f)
            ' The first title is the one of the dialog that opened ms. The next two show the point
            ' file being asked for before the calibration file.
            Assert.Equal({"Punktdatendatei lesen...", "Herstellereichdatei lesen..."}, dialoge.Titel.Skip(1))

            ' Point and calibration files are read once; the tide method comes from the options.
            Optionen.optGezeitenETERNA.Checked = True
            f.cmdMesTest.PerformClick()
            Dim eterna = Reduziert(f)
            Optionen.chkGezeitenreduktion.Checked = False
            f.cmdMesTest.PerformClick()
            Dim ohne = Reduziert(f)
            ' Three titles in all means the two later evaluations asked for no file again.
            Assert.Equal(3, dialoge.Titel.Count)
            Assert.Empty(dialoge.Texte)

            ' 3445.340 + 0.010 on the table 3400 -> 3400.000 with factor 1.0001, air pressure and
            ' height corrections; the earth tide adds a few tenths of a mGal at most.
            Assert.Equal(2, ohne.Length)
            ' With the tides off, the first reduced value lies in this range. The checks below
            ' compare the other two methods against it value by value.
            Assert.InRange(ohne(0), 3445.0, 3446.0)
            For i = 0 To 1
                Assert.InRange(Math.Abs(etgtab(i) - ohne(i)), 0.002, 0.3)
                ' ETGTAB and ETERNA must agree to within 0.002 for each reading.
                Assert.InRange(eterna(i) - etgtab(i), -0.002, 0.002)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub MessungTestenMitPunktUndEichdateiInRandformen()
        Dim erwartet As Double()
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.3")
            dialoge.Dateinamen.Enqueue(ps)
            dialoge.Dateinamen.Enqueue(gs)
            f.cmdMesTest.PerformClick()
            erwartet = Reduziert(f)
        End Using
        ' The same point with its identifier quoted, a point whose last field is a one-digit height,
        ' and the calibration block with a start and an end that are no dates.
        Dim punkte = Path.Combine(ordner, "rand.ps")
        ' The first point line quotes its identifier and ends with a name. The second has only
        ' eight fields, the last a one-digit height.
        File.WriteAllLines(punkte, {"""1234500003"",0,100,000,50.95000,7.00000,100,70.250,100,,-0.3086,0.0,Punkt 3",
                                    "1234500004,0,100,000,50.92000,7.02000,100,5"})
        Dim eichung = Path.Combine(ordner, "rand.gs")
        ' Only the validity range of the calibration block changes. A range that is not two dates
        ' must still be accepted.
        File.WriteAllLines(eichung, Inhalt(gs).Select(Function(z) z.Replace("01.01.2000 31.12.2099", "2000 offen")))
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.3")
            dialoge.Dateinamen.Enqueue(punkte)
            dialoge.Dateinamen.Enqueue(eichung)
            f.cmdMesTest.PerformClick()
            Assert.Empty(dialoge.Texte)
            ' The edge forms must give exactly the reduced values of the standard files, compared
            ' as doubles.
            Assert.Equal(erwartet, Reduziert(f))
        End Using
    End Sub

    <Fact>
    Public Sub EtgtabKompatibilitaetNachListeneintrag()
        Dim programm = Programmkopie()
        Starten(programm)
        ' Compatibility mode 3 in the ini file must show as Windows XP (Service Pack 3) in the
        ' options.
        File.WriteAllText(ini, "[Optionen]" & vbLf & "Gezeitenreduktion=1" & vbLf & "Gezeitenberechnung=ETGTAB" & vbLf &
                               "ETGTAB Kompatibilitaet=True" & vbLf & "ETGTAB Kompatibilitaetsmodus=3" & vbLf)
        Dim schluessel = "Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers"
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.3")
            dialoge.Dateinamen.Enqueue(ps)
            dialoge.Dateinamen.Enqueue(gs)
            f.cmdMesTest.PerformClick()
            Assert.Equal("Windows XP (Service Pack 3)", Optionen.cbKompatibelEtgtab.Text)
            Using layers = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(schluessel)
                ' The value is named by the full path of etgtab.exe in the copy, so each test's
                ' copy has its own entry under the current user's Layers key.
                Assert.Equal("~ WINXPSP3", layers.GetValue(programm & "\etgtab.exe"))
            End Using
            ' With the option off the program takes its entry away again.
            Optionen.ChkETGTABkompatibilitaet.Checked = False
            ' The option is read again on this evaluation, which removes the entry that the first
            ' one made.
            f.cmdMesTest.PerformClick()
            Using layers = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(schluessel)
                Assert.Null(layers.GetValue(programm & "\etgtab.exe"))
            End Using
            Assert.Empty(dialoge.Texte)
        End Using
    End Sub

    <Fact>
    Public Sub MessfahrtdriftZeichnen()
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123")
            dialoge.Dateinamen.Enqueue(gs)
            dialoge.Eingaben.Enqueue("G-123")
            f.cmdFahDrift.PerformClick()
            Dialoge.Abarbeiten()
            Assert.True(Drift.Visible)
            Assert.Equal("GalileoED - Messfahrtdrift", Drift.Text)
            Assert.Empty(dialoge.Texte)
            ' The window's plot, drawn as its Paint does, into a picture of the window's size.
            Using bild As New Bitmap(Drift.Width, Drift.Height), g = Graphics.FromImage(bild)
                ' The call is made as the window's own drawing does. It returns 0 when the plot
                ' was drawn and, as the later test shows, 1 when a gravimeter is unknown.
                Assert.Equal(0, Drift.fah.Messfahrtdrift(Drift.colFehler, g, Optionen.chkGezeitenreduktion.Checked, bild.Width, bild.Height,
                                                         Drift.fah, Drift.grav1, Drift.mes, Drift.pkt, Drift.ht, Drift.maxv, Drift.rand, True))
                ' Only pixels exactly in Color.Blue are counted, so more than 100 of them show
                ' that a curve was drawn.
                Assert.True(Blau(bild).Count() > 100)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub GravimeterdriftZweierGeraeteZeichnen()
        ' Run 1 measured with two gravimeters in the same order of stations.
        File.AppendAllLines(gs, File.ReadAllLines(gs).Skip(1).Select(Function(z) z.Replace("G-123", "G-124")))
        Using dialoge As New Dialoge, f = Starte()
            GravimeterdriftZweierGeraete(f, dialoge, ms, "G-124")
            Assert.Equal("GalileoED - Gravimeterdrift", Drift.Text)
            Assert.Empty(dialoge.Texte)
            ' Without labels the blue is the curve and its markers. The first difference is 0 by
            ' construction: its marker, the leftmost blue, sits on the grid's 0.000 line, the middle
            ' one of 21 from y = 80 over the height less 140.
            Using bild As New Bitmap(Drift.Width, Drift.Height), g = Graphics.FromImage(bild)
                Assert.Equal(0, Drift.fah.Gravimeterdrift(Drift.colFehler, g, bild.Width, bild.Height, Drift.fah, Drift.grav1, Drift.grav2,
                                                          Drift.mes, Drift.pkt, Drift.ht, Drift.maxv, False))
                Dim punkte = Blau(bild).ToList()
                Assert.True(punkte.Count > 100)
                Dim links = punkte.Min(Function(p) p.X)
                ' The first marker is taken as the blue pixels within 8 pixels of the leftmost
                ' one, and the average of their y gives its centre.
                Dim mitte = punkte.Where(Function(p) p.X <= links + 8).Average(Function(p) p.Y)
                Assert.InRange(mitte, 80 + 10 * (bild.Height - 140) \ 20 - 3, 80 + 10 * (bild.Height - 140) \ 20 + 3)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub GravimeterdriftBrauchtZweiGeraete()
        Using dialoge As New Dialoge, f = Starte()
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123")
            f.cmdGmsDrift.PerformClick()
            ' The run has only G-123, so the gravimeter drift stops with this message before
            ' asking for any file.
            Assert.Equal({"In der aktuelle Messfahrt wurde nur mit einem Gravimeter gemessen. Eine Auswertung ist nicht möglich. Abbruch."}, dialoge.Texte)
            Assert.False(Drift.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DriftMitUnbekanntemGeraetEinerStationUndFalscherEingabe()
        File.AppendAllLines(gs, File.ReadAllLines(gs).Skip(1).Select(Function(z) z.Replace("G-123", "G-124")))
        Using dialoge As New Dialoge, f = Starte(), bild As New Bitmap(600, 400), g = Graphics.FromImage(bild)
            ' A gravimeter the run does not have is reported, not replaced by another.
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123")
            dialoge.Dateinamen.Enqueue(gs)
            dialoge.Eingaben.Enqueue("G-999")
            f.cmdFahDrift.PerformClick()
            Dialoge.Abarbeiten()
            ' Drawing with an unknown name returns 1 and puts a message into colFehler instead of
            ' using another gravimeter.
            Assert.Equal(1, Drift.fah.Messfahrtdrift(Drift.colFehler, g, False, bild.Width, bild.Height, Drift.fah, Drift.grav1, Drift.mes,
                                                     Drift.pkt, Drift.ht, Drift.maxv, Drift.rand, True))
            Assert.Contains("Gravimeter ist unbekannt", Drift.colFehler.Cast(Of String))

            ' Scale and border keep their values on text that is no number.
            dialoge.Eingaben.Enqueue("viel")
            Drift.mKontextSkala.PerformClick()
            dialoge.Eingaben.Enqueue("breit")
            Drift.RandbereichInToolStripMenuItem.PerformClick()
            ' Text that is not a number leaves the scale at 0.5 and the border at 25.
            Assert.Equal(0.5, Drift.maxv)
            Assert.Equal(25.0, Drift.rand)
            ' A decimal comma is accepted, so "0,2" gives a scale of 0.2.
            dialoge.Eingaben.Enqueue("0,2")
            Drift.mKontextSkala.PerformClick()
            Assert.Equal(0.2, Drift.maxv)

            ' A run measured at one station only.
            Dim eine = Path.Combine(ordner, "eine.ms")
            Dim zeilen = Inhalt(ms)
            File.WriteAllLines(eine, zeilen.Take(6).Concat(zeilen.Skip(21).Take(3)))
            Oeffnen(f, dialoge, eine)
            Waehle(f, "Fahrt1", "G-123")
            ' No calibration file is queued, because the one read earlier in this form is used
            ' again.
            dialoge.Eingaben.Enqueue("G-123")
            f.cmdFahDrift.PerformClick()
            Dialoge.Abarbeiten()
            Assert.Equal(0, Drift.fah.Messfahrtdrift(Drift.colFehler, g, False, bild.Width, bild.Height, Drift.fah, Drift.grav1, Drift.mes,
                                                     Drift.pkt, Drift.ht, Drift.maxv, Drift.rand, True))
            Assert.True(Blau(bild).Count() > 50)
            Assert.Empty(dialoge.Texte)
        End Using

        ' Two gravimeters, one name unknown.
        Using dialoge As New Dialoge, f = Starte(), bild As New Bitmap(600, 400), g = Graphics.FromImage(bild)
            GravimeterdriftZweierGeraete(f, dialoge, Path.Combine(ordner, "zwei.ms"), "G-999")
            Assert.Equal(1, Drift.fah.Gravimeterdrift(Drift.colFehler, g, bild.Width, bild.Height, Drift.fah, Drift.grav1, Drift.grav2,
                                                      Drift.mes, Drift.pkt, Drift.ht, Drift.maxv, False))
            Assert.Contains("Gravimeter Nr. 2 ist unbekannt", Drift.colFehler.Cast(Of String))
            ' With the names swapped, the unknown name is now gravimeter 1, and the message says
            ' so.
            Assert.Equal(1, Drift.fah.Gravimeterdrift(Drift.colFehler, g, bild.Width, bild.Height, Drift.fah, "G-999", "G-124",
                                                      Drift.mes, Drift.pkt, Drift.ht, Drift.maxv, False))
            Assert.Contains("Gravimeter Nr. 1 ist unbekannt", Drift.colFehler.Cast(Of String))
            Assert.Empty(dialoge.Texte)
        End Using
    End Sub

    Private Function Blau(b As Bitmap) As IEnumerable(Of Point)
        ' Compares every pixel with the exact ARGB of Color.Blue, so pixels of any other colour
        ' are not counted.
        Return From x In Enumerable.Range(0, b.Width) From y In Enumerable.Range(0, b.Height)
               Where b.GetPixel(x, y).ToArgb() = Color.Blue.ToArgb() Select New Point(x, y)
    End Function

    <Fact>
    Public Sub OptionenWerdenGespeichertUndBeimStartGelesen()
        Dim programm = Programmkopie()
        ' This control file is deleted, so it only exists afterwards if the options dialog writes
        ' it again.
        Dim steuerdatei = Path.Combine(programm, "et34-x-v80-gnusim", "et34-ana-v80-gnusim", "projects", "Auswertung", "PRED", "600", "etm", "Auswertung-PRED-600-etm.INI")
        File.Delete(steuerdatei)
        ' A text editor that sets the station height in the file it gets.
        Dim editor = Path.Combine(ordner, "editor.sh")
        ' A shell script stands in for the text editor. sed sets the STATELEVAT line to 12.5 in
        ' the file whose path it is given as its first argument, and chmod makes the script
        ' executable.
        File.WriteAllText(editor, "#!/bin/sh" & vbLf & "sed -i 's/^STATELEVAT=.*/STATELEVAT= 12.5/' ""$1""" & vbLf)
        Process.Start("chmod", "+x " & editor).WaitForExit()
        Starten(programm)
        Using dialoge As New Dialoge, f = Starte()
            ' This handler runs when the options form is shown. It works through that form as a
            ' user would: restore the defaults, which writes the control file, then edit that file
            ' in the editor, then save and close.
            dialoge.Bei("FrmOptionen") = Sub(o)
                                             Dim optionen = CType(o, GalileoED.FrmOptionen)
                                             optionen.txtFreiluftgradiente.Text = "-0,3000"
                                             optionen.txtLuftdruckfaktor.Text = "0,4"
                                             optionen.chkGezeitenreduktion.Checked = True
                                             optionen.optGezeitenETERNA.Checked = True
                                             optionen.cmdEternaEinstellungWiederherstellen.PerformClick()
                                             optionen.txtExeTextdateien.Text = editor
                                             optionen.cmdEternaEinstelungen.PerformClick()
                                             optionen.cmdSave.PerformClick()
                                             optionen.cmdClose.PerformClick()
                                         End Sub
            f.OptionenToolStripMenuItem1.PerformClick()
            ' The one message comes from restoring the defaults.
            Assert.Equal({"Standardeinstellungen hergestellt"}, dialoge.Texte)
        End Using
        ' Written by the dialog, edited in the editor, its prediction keys set again by the dialog.
        Dim steuerung = File.ReadAllLines(steuerdatei)
        ' The editor's change stays in the control file. SAMPLERATE shows that the dialog's
        ' prediction keys were written into the same file.
        Assert.Contains("STATELEVAT= 12.5", steuerung)
        Assert.Contains("ETERNA Waehlbar Datei=True", File.ReadAllText(ini))
        Assert.Contains("SAMPLERATE= 600", steuerung)
        ' The options form is disposed, so the next access builds a new one that reads the options
        ' back from the ini file.
        Optionen.Dispose()

        ' At the next start the options come back, and the evaluation finds the control file.
        Using dialoge As New Dialoge, f = Starte()
            ' The texts come back as they were typed, with the decimal comma.
            Assert.Equal("-0,3000", Optionen.txtFreiluftgradiente.Text)
            Assert.Equal("0,4", Optionen.txtLuftdruckfaktor.Text)
            Assert.True(Optionen.chkGezeitenreduktion.Checked)
            Assert.True(Optionen.optGezeitenETERNA.Checked)
            Oeffnen(f, dialoge, ms)
            Waehle(f, "Fahrt1", "G-123", "Messung Nr.1")
            dialoge.Dateinamen.Enqueue(ps)
            dialoge.Dateinamen.Enqueue(gs)
            f.cmdMesTest.PerformClick()
            Assert.Empty(dialoge.Texte)
            ' The evaluation with ETERNA uses the control file written above and gives the first
            ' reduced value in this range.
            Assert.InRange(Reduziert(f)(0), 3456.0, 3457.0)

            ' A folder of one's own for the ETERNA files: the control file is named after its path.
            Assert.True(Optionen.ChkfreiWaehlbarEternaDatei.Checked)
            Dim eigener = Path.Combine(ordner, "gezeiten", "lauf")
            dialoge.Bei("FrmOptionen") = Sub(o)
                                             Dim optionen = CType(o, GalileoED.FrmOptionen)
                                             optionen.txtExeETERNADateien.Text = eigener
                                             optionen.cmdEternaEinstellungWiederherstellen.PerformClick()
                                             optionen.cmdClose.PerformClick()
                                         End Sub
            f.OptionenToolStripMenuItem1.PerformClick()
            ' Restoring the defaults in the folder chosen writes one control file, whose name ends
            ' with the last two parts of the folder's path, here "gezeiten-lauf".
            Assert.Single(Directory.GetFiles(eigener, "*-gezeiten-lauf.INI"))
        End Using
    End Sub

    <Fact>
    Public Sub EternaDateienInOrdnerDirektUnterDemLaufwerk()
        ' The top folder of the temporary folder, one level below the drive.
        Dim oben = Path.Combine(Path.GetPathRoot(ordner), ordner.Substring(Path.GetPathRoot(ordner).Length).Split(Path.DirectorySeparatorChar)(0))
        ' Control file named after that folder, e.g. "/tmp/tmp.INI"; it lies outside the test
        ' folder, so the Finally block deletes it.
        Dim steuerdatei = Path.Combine(oben, Path.GetFileName(oben) & ".INI")
        Starten(Programmkopie())
        Try
            Using dialoge As New Dialoge, f = Starte()
                dialoge.Bei("FrmOptionen") = Sub(o)
                                                 Dim optionen = CType(o, GalileoED.FrmOptionen)
                                                 optionen.ChkfreiWaehlbarEternaDatei.Checked = True
                                                 optionen.txtExeETERNADateien.Text = oben
                                                 optionen.cmdEternaEinstellungWiederherstellen.PerformClick()
                                                 ' The file written by the first restore is deleted,
                                                 ' so it only exists at the end if the folder
                                                 ' dialog's choice writes it again.
                                                 File.Delete(steuerdatei)
                                                 optionen.cmdBrowseExeETERNADateien.PerformClick()
                                                 optionen.cmdClose.PerformClick()
                                             End Sub
                ' The folder dialog: the folder chosen, then OK.
                dialoge.Bei("DialogForm") = Sub(o)
                                                Dim privat = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                                Dim dialog = o.GetType().GetField("owner", privat).GetValue(o)
                                                ' The private selectedPath field of the folder
                                                ' dialog is set, and its OK button is clicked, as a
                                                ' user choosing that folder would do.
                                                GetType(FolderBrowserDialog).GetField("selectedPath", privat).SetValue(dialog, oben)
                                                CType(GetType(FolderBrowserDialog).GetField("okButton", privat).GetValue(dialog), Button).PerformClick()
                                            End Sub
                f.OptionenToolStripMenuItem1.PerformClick()
                ' Two messages: one from the explicit restore and one after the folder was chosen
                ' in the dialog.
                Assert.Equal({"Standardeinstellungen hergestellt", "Standardeinstellungen hergestellt"}, dialoge.Texte)
                Assert.True(File.Exists(steuerdatei))
                Assert.Equal(oben, Optionen.txtExeETERNADateien.Text)

                ' The tide correction by ETERNA uses that control file.
                Optionen.chkGezeitenreduktion.Checked = True
                Optionen.optGezeitenETERNA.Checked = True
                Oeffnen(f, dialoge, ms)
                Waehle(f, "Fahrt1", "G-123", "Messung Nr.3")
                dialoge.Dateinamen.Enqueue(ps)
                dialoge.Dateinamen.Enqueue(gs)
                f.cmdMesTest.PerformClick()
                Assert.Equal(2, Reduziert(f).Length)
                ' The ETERNA run leaves its prediction file with the extension prd next to the
                ' control file.
                Assert.True(File.Exists(Path.ChangeExtension(steuerdatei, "prd")))
            End Using
        Finally
            ' Both files lie one level below the root and outside the test folder, so they are
            ' removed even when an assert fails.
            File.Delete(steuerdatei)
            File.Delete(Path.ChangeExtension(steuerdatei, "prd"))
        End Try
    End Sub

    <Fact>
    Public Sub Cg5ImportStartetDenUmsetzerUndWartet()
        ' Chosen from the menu with the mouse: the converter of the program folder opens its window
        ' and the program waits, leaving the mouse to other windows; the test closes the converter
        ' after a while. One that cannot start ends at once.
        Dim offenGeschlossen As Boolean = False
        Dim mausLos As Boolean = False
        ' The process id as text, to compare with the parent id of each running process.
        Dim ich = CStr(Process.GetCurrentProcess().Id)
        Using dialoge As New Dialoge, f = Starte()
            Dim schliessen As New Threading.Thread(
                Sub()
                    ' Watches for up to 100 rounds, 200 ms apart, for a child of this process
                    ' whose command line contains cg5.exe.
                    For versuch = 1 To 100
                        For Each p In Process.GetProcesses()
                            Try
                                ' In /proc/<pid>/stat the fourth space-separated field is the
                                ' parent's process id.
                                If File.ReadAllText("/proc/" & p.Id & "/stat").Split(" "c)(3) = ich AndAlso
                                   File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains("cg5.exe") Then
                                    ' After three seconds the converter must still be running,
                                    ' which shows the program waits for it and does not return at
                                    ' once.
                                    Threading.Thread.Sleep(3000)
                                    offenGeschlossen = Not p.HasExited
                                    mausLos = MausFrei()
                                    ' The converter is stopped here, and only if it was still
                                    ' running, so the program's wait ends.
                                    If offenGeschlossen Then p.Kill()
                                    Return
                                End If
                            Catch ex As IOException
                            End Try
                        Next
                        Threading.Thread.Sleep(200)
                    Next
                End Sub)
            schliessen.Start()
            ' Real clicks through the X server, not PerformClick, so that opening the menu and its
            ' submenu and the grab of the mouse act as they do for a user.
            For Each eintrag As ToolStripItem In {f.DateiToolStripMenuItem, f.ImportCG6ToolStripMenuItem, f.ImportCG5}
                ' The point is 10 pixels inside the left edge of the item and halfway down its
                ' height, turned into screen coordinates by the strip that owns the item.
                Klicken(eintrag.Owner.PointToScreen(New Point(eintrag.Bounds.X + 10, eintrag.Bounds.Y + eintrag.Height \ 2)))
            Next
            ' The watching thread has ended by the time the clicks return, so the program waited
            ' until the converter was stopped.
            Assert.False(schliessen.IsAlive)
        End Using
        Assert.True(offenGeschlossen)
        Assert.True(mausLos)
    End Sub

    ''' <summary>
    ''' X11 and XTest functions called directly, to send mouse events and test for a pointer grab.
    ''' </summary>
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (anzeige As IntPtr) As IntPtr
    Private Declare Function XGrabPointer Lib "libX11.so.6" (anzeige As IntPtr, fenster As IntPtr, eigene As Boolean, maske As UInteger,
                                                             zeiger As Integer, tasten As Integer, begrenzung As IntPtr, cursor As IntPtr, zeit As IntPtr) As Integer
    Private Declare Function XUngrabPointer Lib "libX11.so.6" (anzeige As IntPtr, zeit As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (anzeige As IntPtr) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (anzeige As IntPtr) As Integer
    Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (anzeige As IntPtr, schirm As Integer, x As Integer, y As Integer, verzug As IntPtr) As Integer
    Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (anzeige As IntPtr, taste As UInteger, gedrueckt As Boolean, verzug As IntPtr) As Integer

    ''' <summary>A click of the mouse at a point of the screen, as the user makes it.</summary>
    Private Shared Sub Klicken(punkt As Point)
        Dim anzeige = XOpenDisplay(IntPtr.Zero)
        ' Screen -1 lets XTest move the pointer on the current screen. Then button 1 is pressed
        ' and released.
        XTestFakeMotionEvent(anzeige, -1, punkt.X, punkt.Y, IntPtr.Zero)
        XTestFakeButtonEvent(anzeige, 1, True, IntPtr.Zero)
        XTestFakeButtonEvent(anzeige, 1, False, IntPtr.Zero)
        ' XFlush sends the queued events before the display is closed.
        XFlush(anzeige)
        XCloseDisplay(anzeige)
        ' Waits 300 ms so the program can handle the click, then lets any dialog it opened be
        ' dealt with.
        Threading.Thread.Sleep(300)
        Dialoge.Abarbeiten()
    End Sub

    ''' <summary>Whether another program may take the mouse now, i.e. no window holds it.</summary>
    Private Shared Function MausFrei() As Boolean
        Dim anzeige = XOpenDisplay(IntPtr.Zero)
        Try
            ' 1 = GrabModeAsync; 0 = GrabSuccess.
            Dim frei = XGrabPointer(anzeige, XDefaultRootWindow(anzeige), False, 0, 1, 1, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero) = 0
            ' A successful grab is released at once, so MausFrei itself leaves the pointer free.
            XUngrabPointer(anzeige, IntPtr.Zero)
            Return frei
        Finally
            XCloseDisplay(anzeige)
        End Try
    End Function

    <Fact>
    Public Sub Cg6ImportErzeugtMessdateiDieSichOeffnenLaesst()
        Dim ziel = Path.Combine(ordner, "cg6_beispiel.ms")
        Using dialoge As New Dialoge, f = Starte()
            f.ImportCG6.PerformClick()
            Dim import = GalileoED.My.MyProject.Forms.frmImport
            Assert.True(import.Visible)
            import.diaOpen.InitialDirectory = ordner
            dialoge.Dateinamen.Enqueue(Path.Combine(ordner, "cg6_beispiel.txt"))
            import.cmdQuelle.PerformClick()
            ' Choosing the export fills in the target with the same name and the extension ms.
            Assert.Equal(ziel, import.txtZiel.Text)
            import.cmdStart.PerformClick()
            import.cmdSchliessen.PerformClick()
            ' The target did not exist, so the import created it and started it with [5].
            Assert.Equal({"Datenumsetzung beendet. Zieldatei erstellt."}, dialoge.Texte)

            Oeffnen(f, dialoge, ziel)
            ' Opening the imported file adds no message, so its lines pass the editor's format
            ' checks.
            Assert.Equal({"Datenumsetzung beendet. Zieldatei erstellt."}, dialoge.Texte)
            ' The run is named from the date and the last three characters of the serial number,
            ' and the gravimeter is named from those three characters alone.
            Waehle(f, "21.05.2021_234", "234", "Messung Nr.2")
            Assert.Equal({"Messung Nr.1", "Messung Nr.2", "Messung Nr.3"}, f.cmbMes.Items.Cast(Of String))
            Assert.Equal("0000100002", f.grdMes.Rows(1).Cells(1).Value)
            Assert.Equal(3, f.grdAbl.RowCount)
        End Using
        ' The third group repeats station 0000100001 but becomes its own measurement, because
        ' Umsetzen groups only consecutive readings. Each [M] carries the height in field 9, the
        ' harmonic mean of the standard deviations with three decimals, and the counter of the
        ' group's first reading.
        Assert.Equal({"[5]",
                      "[F],21.05.2021_234,21.05.2021,0,0,MUELLER,1",
                      "[G],SCT,234,1",
                      "[M],0,""Messung Nr.1"",1,0000100001,,,,,0.215,,1,0.012,3876",
                      "[A],07:15:10,3876,185,0",
                      "[A],07:16:20,3876,186,0",
                      "[A],07:17:30,3876,186,0",
                      "[M],0,""Messung Nr.2"",1,0000100002,,,,,0.198,,1,0.014,3912",
                      "[A],07:45:00,3912,402,0",
                      "[A],07:46:10,3912,403,0",
                      "[A],07:47:20,3912,403,0",
                      "[M],0,""Messung Nr.3"",1,0000100001,,,,,0.220,,1,0.012,3876",
                      "[A],08:20:05,3876,192,0",
                      "[A],08:21:15,3876,193,0",
                      "[A],08:22:25,3876,192,0"}, Inhalt(ziel))
    End Sub

    <Fact>
    Public Sub Cg6ImportErgaenztVorhandeneDatei()
        Dim vorher = Inhalt(ms)
        Using dialoge As New Dialoge, f = Starte()
            f.ImportCG6.PerformClick()
            Dim import = GalileoED.My.MyProject.Forms.frmImport
            ' The paths are set directly without the dialogs. ms exists, so the import appends to
            ' it.
            import.txtQuelle.Text = Path.Combine(ordner, "cg6_beispiel.txt")
            import.txtZiel.Text = ms
            import.cmdStart.PerformClick()
            import.Close()
            Assert.Equal({"Datenumsetzung beendet. Zieldatei ergänzt."}, dialoge.Texte)
        End Using
        Dim zeilen = Inhalt(ms)
        Assert.Equal(vorher, zeilen.Take(vorher.Length))
        ' 14 new lines: [F], [G], three [M] and nine [A]. No second [5] is written.
        Assert.Equal(14, zeilen.Length - vorher.Length)
        ' The first appended line is the run header, placed right after the old content.
        Assert.Equal("[F],21.05.2021_234,21.05.2021,0,0,MUELLER,1", zeilen(vorher.Length))
    End Sub

    <Fact>
    Public Sub InfoZeigtFrmInfo()
        Using dialoge As New Dialoge, f = Starte()
            Dim info As String = Nothing
            ' The handler records which form appeared and closes it, so the click returns.
            dialoge.Bei("FrmInfo") = Sub(o)
                                             info = o.GetType().Name
                                             o.Close()
                                         End Sub
            f.InfoToolStripMenuItem.PerformClick()
            Assert.Equal("FrmInfo", info)
        End Using
    End Sub
End Class
