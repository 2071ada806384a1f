Imports System.Text.RegularExpressions

''' <summary>
''' Evaluation, procedure files, data content, data test and point list through Galileo's main
''' form, and the adjustment's branches (fixed and free datum, scale, a singular system) through
''' frmMain's own Ausgleichung.
''' </summary>
Public Class AuswertungTests
    ''' <summary>The gravities from which the example survey was computed (README).</summary>
    Private Shared ReadOnly Wahr As New Dictionary(Of String, Double) From {
        {"1234500001", 981123.456}, {"1234500002", 981118.024}, {"1234500003", 981112.347}, {"1234500004", 981120.781}}

    ''' <summary>
    ''' Steps run in a set order: read the input files, clear the tide correction, then apply the
    ''' caller's settings. A callback can therefore still re-check chkKorrGezeiten. Evaluation is
    ''' started through the menu item's PerformClick, and the report is returned as the full text of
    ''' ergebnis.txt.
    ''' </summary>
    Private Shared Function Auswerten(u As Umgebung, Optional einstellen As Action(Of Global.Galileo.frmMain) = Nothing) As String
        u.Einlesen()
        u.Haupt.chkKorrGezeiten.Checked = False
        If einstellen IsNot Nothing Then einstellen(u.Haupt)
        u.Haupt.AuswertungToolStripMenuItem.PerformClick()
        Return File.ReadAllText(u.Datei("ergebnis.txt"))
    End Function

    ''' <summary>The value after "label ... :" in the report's closing summary.</summary>
    Private Shared Function Kennzahl(bericht As String, label As String) As Double
        ' The escaped label may be followed by any non-colon characters up to the first colon. The
        ' capture then takes an optional minus and digits with decimal commas. For example,
        ' "Redundanz (Freiheitsgrade) ....: 3" gives 3. CDbl parses with the current culture, and
        ' an absent label leaves an empty group, which CDbl rejects with an exception.
        Return CDbl(Regex.Match(bericht, Regex.Escape(label) & "[^:]*:\s*(-?[\d,]+)").Groups(1).Value)
    End Function

    ''' <summary>Adjusted gravity per PKZ from the final result table.</summary>
    Private Shared Function Schwerewerte(bericht As String) As Dictionary(Of String, Double)
        ' Multiline makes ^ match at each line start. A row counts only if it begins with "AP " or
        ' three spaces, then a 10-digit PKZ, two spaces and a value of the form 98dddd,dddd. For
        ' example, "AP 1234500001  981123,4560" maps "1234500001" to 981123.456. ToDictionary
        ' throws if a PKZ matches twice.
        Return Regex.Matches(bericht, "^(?:AP|  ) (\d{10})  (98\d{4},\d{4})", RegexOptions.Multiline).Cast(Of Match)().
            ToDictionary(Function(m) m.Groups(1).Value, Function(m) CDbl(m.Groups(2).Value))
    End Function

    ''' <summary>
    ''' Checks that the report's closing statistics agree with each other, all to 2 decimals. The
    ''' redundancy must be positive and equal the sum of ri, and PVV must be the same from normal
    ''' and from error equations. s0 must equal sqrt(PVV / f): for example, PVV 0.0008 and f 2 give
    ''' 0.02.
    ''' </summary>
    Private Shared Sub PruefeStatistik(bericht As String)
        Dim f = Kennzahl(bericht, "Redundanz (Freiheitsgrade)")
        Assert.True(f > 0)
        Assert.Equal(f, Kennzahl(bericht, "Redundanz (Kontrolle = Summe ri)"), 2)
        Dim pvv = Kennzahl(bericht, "Summe PVV aus Normalgleichungen")
        Assert.Equal(pvv, Kennzahl(bericht, "Summe PVV aus Fehlergleichungen"), 2)
        Assert.Equal(Math.Sqrt(pvv / f), Kennzahl(bericht, "Gewichtseinheitsfehler (s0)"), 2)
    End Sub

    ''' <summary>
    ''' Runs the default fixed-datum evaluation with the evidence file switched on. All four
    ''' gravities must lie within 0.003 of the README values, and point 1 must match its value to 4
    ''' decimals. The test also checks the protocol file, that the evidence file exists, and that
    ''' the report was opened.
    ''' </summary>
    <Fact>
    Public Sub ZwangsausgleichungMitDriftGibtWahreSchwerewerte()
        Using u As New Umgebung
            Dim bericht = Auswerten(u, Sub(h)
                                           h.chkNachweisdatei.Checked = True
                                           h.txtNachweisdatei.Text = u.Datei("nachweis.txt")
                                       End Sub)
            Dim g = Schwerewerte(bericht)
            Assert.Equal(4, g.Count)
            For Each p In Wahr
                Assert.InRange(g(p.Key), p.Value - 0.003, p.Value + 0.003)
            Next
            Assert.Equal(Wahr("1234500001"), g("1234500001"), 4)
            PruefeStatistik(bericht)
            ' The .txp companion of the report must carry a "[Messfahrten]" section.
            Assert.Contains("[Messfahrten]", File.ReadAllText(u.Datei("ergebnis.txp")))
            Assert.True(File.Exists(u.Datei("nachweis.txt")))
            Assert.Contains(u.Datei("ergebnis.txt"), u.Geoeffnet)
        End Using
    End Sub

    <Fact>
    Public Sub FreieAusgleichungHaeltKlaffungenImMittelNull()
        Using u As New Umgebung
            ' Only the free option changes here; drift and the other boxes keep their state after
            ' reading.
            Dim bericht = Auswerten(u, Sub(h) h.optAusgleichungFrei.Checked = True)
            Dim g = Schwerewerte(bericht)
            ' The deviations of points 1 and 2 must cancel. For example, if point 1 comes out
            ' 0.001 high, point 2 must come out 0.001 low.
            Assert.Equal(0, (g("1234500001") - Wahr("1234500001")) + (g("1234500002") - Wahr("1234500002")), 3)
            For Each p In Wahr
                Assert.InRange(g(p.Key), p.Value - 0.004, p.Value + 0.004)
            Next
            ' The free datum adds exactly one restriction.
            Assert.Equal(1, Kennzahl(bericht, "Anzahl der Restriktionen"))
            PruefeStatistik(bericht)
        End Using
    End Sub

    ''' <summary>
    ''' The appended third run measures only point 5, which no other run visits.
    ''' </summary>
    <Fact>
    Public Sub Ausgleichung_SingulaeresSystemMeldetCodeUndUnbekannte()
        Using u As New Umgebung
            ' A third run visits only a new point: its level and that point's gravity cannot be
            ' told apart.
            File.AppendAllText(u.Datei("beispiel.ps"), "1234500005,0,100,000,50.96000,7.05000,100,60.000,100,,-0.3086,0.0,Punkt 5" & vbLf)
            File.AppendAllText(u.Datei("beispiel.ms"), "[F],Fahrt3,17.03.2021,-1,0,Mustermann,1" & vbLf & "[G],LCR,G-123,1" & vbLf &
                "[M],1,""Messung Nr.1"",1,1234500005,,49.8,12.5,1005.0,0.215,12.4,PKW,0.002,3455" & vbLf & "[A],08:00:00,3455,100,0.010,1" & vbLf &
                "[M],2,""Messung Nr.2"",1,1234500005,,49.8,12.5,1005.0,0.215,12.4,PKW,0.002,3455" & vbLf & "[A],09:00:00,3455,110,0.010,1" & vbLf)
            ' Auswertung computes the corrections that Ausgleichung rests on.
            Record.Exception(Sub() Auswerten(u))
            ' BindingFlags NonPublic and Instance are needed to reach the private Ausgleichung.
            ' Invoke passes no arguments and returns an Object, which CInt turns into the return
            ' code.
            Dim ausgleichung = GetType(Global.Galileo.frmMain).GetMethod("Ausgleichung", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' The earlier Record.Exception call lets the evaluation fail without ending the test.
            ' Only the direct call's code is checked.
            Assert.Equal(3701, CInt(ausgleichung.Invoke(u.Haupt, Nothing)))
            ' The error text the form stores under ERG_TXTFEHLER must not contain this string.
            Assert.DoesNotContain("Maßstansberechnung", u.Haupt.erg(Global.Galileo.frmMain.ERG_TXTFEHLER))
        End Using
    End Sub

    ''' <summary>
    ''' Free datum plus the scale box must produce one scale unknown and raise the restrictions from
    ''' 1 to 2. The tolerance widens to 0.005 because of the extra unknown.
    ''' </summary>
    <Fact>
    Public Sub MassstabsunbekannteWirdGeschaetzt()
        Using u As New Umgebung
            Dim bericht = Auswerten(u, Sub(h)
                                           h.optAusgleichungFrei.Checked = True
                                           h.chkKorrMassstab.Checked = True
                                       End Sub)
            Assert.Equal(1, Kennzahl(bericht, "Anzahl der Maßstabsunbekannten"))
            Assert.Equal(2, Kennzahl(bericht, "Anzahl der Restriktionen"))
            Assert.DoesNotContain("Keine Maßstabsunbekannte", bericht)
            For Each p In Wahr
                Assert.InRange(Schwerewerte(bericht)(p.Key), p.Value - 0.005, p.Value + 0.005)
            Next
            PruefeStatistik(bericht)
        End Using
    End Sub

    <Fact>
    Public Sub VerfahrenSpeichernNeuUndOeffnen()
        ' Covers Save As, New, reopening through the first recent-files item, plain Save, and
        ' Open, all on one settings file.
        Using u As New Umgebung
            Dim verfahren = u.Datei("netz1.ini")
            u.Einlesen()
            u.Haupt.txtArbeitsnummer.Text = "4711"
            u.Haupt.chkKorrMassstab.Checked = True
            ' The mf factor emptied and typed anew, with a decimal point.
            u.Haupt.txtmfvdA.Text = ""
            ' TxtmfvdA_TextChanged turns the dot into a comma, so VerfahrenSave writes "1,2"
            ' rather than "1.2".
            u.Haupt.txtmfvdA.Text = "1.2"
            ' The queued name answers the file dialog that Save As opens.
            u.Dialoge.Dateinamen.Enqueue(verfahren)
            u.Haupt.SpeichernUnterToolStripMenuItem.PerformClick()
            Assert.Contains("Arbeitsnummer=4711", File.ReadAllText(verfahren))
            Assert.Contains("Auswertung mf vdA=1,2", File.ReadAllText(verfahren))
            ' VerfahrenAktuell moves the saved path to the front of the recent-files list.
            Assert.Equal(verfahren, u.Haupt.mVerfahren0.Text)

            u.Haupt.NeuToolStripMenuItem.PerformClick()
            ' New must empty the text fields.
            Assert.Equal("", u.Haupt.txtArbeitsnummer.Text)
            ' Reopening through the recent item must restore the saved values. The button text
            ' shows that the data files were read again afterwards.
            u.Haupt.mVerfahren0.PerformClick()
            Assert.Equal("4711", u.Haupt.txtArbeitsnummer.Text)
            Assert.True(u.Haupt.chkKorrMassstab.Checked)
            ' The measurement path comes back from the "Datei Messdaten=" key.
            Assert.Equal(u.Datei("beispiel.ms"), u.Haupt.txtMessdatendatei.Text)
            Assert.Equal("Dateien sind eingeladen!", u.Haupt.cmdDateienEinlesen.Text)

            u.Haupt.txtArbeitsnummer.Text = "4712"
            ' No name is queued before Save. The Open below reads "4712", so Save wrote back to
            ' the same file without a dialog.
            u.Haupt.SpeichernToolStripMenuItem.PerformClick()
            u.Haupt.NeuToolStripMenuItem.PerformClick()
            u.Dialoge.Dateinamen.Enqueue(verfahren)
            u.Haupt.ÖffnenToolStripMenuItem.PerformClick()
            Assert.Equal("4712", u.Haupt.txtArbeitsnummer.Text)
            ' RecentSave stores slot 0 under key "0" in the ini under the config folder.
            Assert.Contains("0=" & verfahren, File.ReadAllText(u.Datei("config/DalsaNix Köln/Galileo.ini")))
        End Using
    End Sub

    <Fact>
    Public Sub DateninhaltUndDatentestMeldetFehlendenPunkt()
        Using u As New Umgebung
            u.Einlesen()
            u.Haupt.Datentest.PerformClick()
            ' Single throws unless exactly one message was captured. An unchanged data set must
            ' give the clean-result text.
            Assert.Equal("Datentest durchgeführt" & vbNewLine & "Keine Fehler oder Warnungen", u.Dialoge.Texte.Single())
            ' The content listing is written to ergebnis.txt and opened.
            u.Haupt.Dateninhalt.PerformClick()
            Assert.Contains("1234500003", File.ReadAllText(u.Datei("ergebnis.txt")))
            Assert.Contains(u.Datei("ergebnis.txt"), u.Geoeffnet)
        End Using
        Using u As New Umgebung
            ' Point 4 leaves the point file, and the 2nd reading of the first measurement loses
            ' its time (a time of the wrong length reads as 00:00:00).
            File.WriteAllLines(u.Datei("beispiel.ps"), File.ReadAllLines(u.Datei("beispiel.ps")).Where(Function(z) Not z.StartsWith("1234500004")))
            Dim ms = File.ReadAllLines(u.Datei("beispiel.ms"))
            ' If line index 5 did not hold "08:01:00", Replace would change nothing, and the
            ' "Keine Zeit angegeben" assertion below would fail.
            ms(5) = ms(5).Replace("08:01:00", "8:01")
            File.WriteAllLines(u.Datei("beispiel.ms"), ms)
            u.Einlesen()
            u.Haupt.Datentest.PerformClick()
            ' A data test with findings ends its message with the summary sentence and writes the
            ' details to ergebnis.txt.
            Assert.EndsWith("Es liegt mindestens ein Fehler oder eine Warnung vor", u.Dialoge.Texte.Single())
            Dim liste = File.ReadAllText(u.Datei("ergebnis.txt"))
            Assert.Contains("Punkt: 1234500004, Keine Punktdaten vorhanden", liste)
            Assert.Contains("Punkt: 1234500001, Datum: 15.03.2021, Gravimeter: G-123, Ablesung: 2 Keine Zeit angegeben", liste)
        End Using
    End Sub

    <Fact>
    Public Sub PunktlisteUndAlleFehlerDerPunktdatei()
        ' The point list goes to the path in the options form. It holds one PKZ per line, in
        ' point-file order.
        Using u As New Umgebung
            u.Einlesen()
            u.Optionen.txtAfisdatei.Text = u.Datei("afis.txt")
            u.Haupt.PunktlisteErstellenToolStripMenuItem.PerformClick()
            Assert.Equal({"1234500001", "1234500002", "1234500003", "1234500004"}, File.ReadAllLines(u.Datei("afis.txt")))
            Assert.Equal("Punktliste """ & u.Datei("afis.txt") & """ wurde erstellt.", u.Dialoge.Texte.Single())

            ' Two codes, with 5 and 6 digits, are appended.
            File.AppendAllText(u.Datei("beispiel.ps"), "12345,0,100,000,50.9,7.0,100,60.0,100,,,,Kurz A" & vbLf & "123456,0,100,000,50.9,7.0,100,60.0,100,,,,Kurz B" & vbLf)
            ' Clearing the captured texts makes Single see only this run's message.
            u.Dialoge.Texte.Clear()
            u.Haupt.PunktlisteErstellenToolStripMenuItem.PerformClick()
            ' Both faults must appear in one message, so the point file is checked to its end
            ' rather than stopping at the first bad code.
            Assert.Contains("""12345"" Punktkennzeichen ist nicht 10 stellig.", u.Dialoge.Texte.Single())
            Assert.Contains("""123456"" Punktkennzeichen ist nicht 10 stellig.", u.Dialoge.Texte.Single())
        End Using
    End Sub

    ''' <summary>Switches the second reading off in the Ablesungen dialog and saves the .ms.</summary>
    Private Shared Sub ZweiteAblesungAbschalten(u As Umgebung)
        ' The handler runs when frmAblesungen is shown. It clears AktivColumn in row index 1, the
        ' second reading, and saves, which rewrites the .ms file.
        u.Dialoge.Bei("frmAblesungen") = Sub(f)
                                             Dim dlg = CType(f, Global.Galileo.frmAblesungen)
                                             dlg.dgvAblesungen.Rows(1).Cells("AktivColumn").Value = False
                                             dlg.btSpeichern.PerformClick()
                                         End Sub
        u.Haupt.Ablesungen.PerformClick()
    End Sub

    <Fact>
    Public Sub MessdateiLesenUndSpeichern()
        Using u As New Umgebung
            ' A stray short line, a name holding a comma, a reading in the four-field form with its
            ' own counter, and a run name read again after its suffixed form.
            Dim ms = File.ReadAllText(u.Datei("beispiel.ms")).Replace("Nr.1""", "Nr.1, Anfang""").Replace("[A],08:00:00,3456,462,0.010,1", "[A],08:00:00,3457.462,0.010").Replace("Fahrt1", "Fahrt2(1)")
            ' The appended text is a copy of the file from "[F],Fahrt2," onward, preceded by the
            ' stray "x" line. The file now holds a name with a comma, a reading in four-field
            ' form, and a run name that occurs twice.
            File.WriteAllText(u.Datei("beispiel.ms"), ms & "x" & vbLf & ms.Substring(ms.IndexOf("[F],Fahrt2,")))
            u.Einlesen()
            Assert.Empty(u.Dialoge.Texte)
            ' The run renamed "Fahrt2(1)" comes first. The later, repeated "Fahrt2" gets the next
            ' free suffix, "(2)".
            Assert.Equal({"Fahrt2(1)", "Fahrt2", "Fahrt2(2)"}, u.Haupt.GravMessung.colFah.Cast(Of Global.Galileo.clsGravFahrt).Select(Function(f) f.bezeichnung))
            Dim messung As Global.Galileo.clsGravMessung = u.Haupt.GravMessung.colFah(1).colGeräte(1).colMessungen(1)
            Assert.Equal("Messung Nr.1, Anfang", messung.bezeichnung)
            Using grid As New DataGridView
                messung.ShowInGrd(grid)
                Assert.Equal("Messung Nr.1, Anfang", grid.Rows(0).Cells(1).Value)
            End Using

            ZweiteAblesungAbschalten(u)
            Dim zeilen = File.ReadAllLines(u.Datei("beispiel.ms"))
            ' After saving, the four-field value "3457.462" comes back in six-field form, split
            ' into 3457 and 462.
            Assert.Equal("[A],08:00:00,3457,462,0.010,1", zeilen(4))
            u.Einlesen()
            Assert.Empty(u.Dialoge.Texte)
            Assert.Equal("Messung Nr.1, Anfang", u.Haupt.GravMessung.colFah(1).colGeräte(1).colMessungen(1).bezeichnung)
        End Using
        ' The constructor string sets the device file to "OHNE".
        Using u As New Umgebung("Geraetedatei=OHNE")
            ' Without the device file, scale and height reference come with each gravimeter.
            File.WriteAllText(u.Datei("beispiel.ms"), File.ReadAllText(u.Datei("beispiel.ms")).Replace("[G],LCR,G-123,1", "[G],LCR,G-123,1,1.0,0.215"))
            u.Einlesen()
            ZweiteAblesungAbschalten(u)
            ' The gravimeter line keeps its two extra fields through the save.
            Assert.Equal("[G],LCR,G-123,1,1.0,0.215", File.ReadAllLines(u.Datei("beispiel.ms"))(2))
            u.Einlesen()
            Assert.Empty(u.Dialoge.Texte)
            Assert.Equal("Dateien sind eingeladen!", u.Haupt.cmdDateienEinlesen.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PunktdateiMitAnfuehrungszeichenUndKurzemLetztemFeld()
        Using u As New Umgebung
            ' Point 2 named with a comma, point 3 with its code quoted, point 4 ending in a one-digit height.
            Dim ps = File.ReadAllLines(u.Datei("beispiel.ps"))
            ' Quoting lets the comma stay inside the name field.
            ps(1) = ps(1).Replace("Punkt 2", """Punkt 2, Turm""")
            ps(2) = """1234500003""" & ps(2).Substring(10)
            ' Point 4's line ends after the height field, which holds the single digit 5.
            ps(3) = "1234500004,0,100,000,50.92000,7.02000,100,5"
            File.WriteAllLines(u.Datei("beispiel.ps"), ps)
            u.Einlesen()
            Assert.Empty(u.Dialoge.Texte)
            Dim punkte = u.Haupt.GravPunkte.colGravPunkte.Cast(Of Global.Galileo.clsGravPunkt).ToDictionary(Function(p) p.pkz)
            Assert.Equal("Punkt 2, Turm", punkte("1234500002").name)
            ' The latitude stays as the text "50.95000", so quoting the PKZ does not shift the
            ' fields that follow.
            Assert.Equal("50.95000", punkte("1234500003").breite)
            Assert.Equal(5, punkte("1234500004").hoehe)

            ' Row index 3 is point 4. Its new name holds a comma, and reading it back intact after
            ' the save shows that both comma names are kept as single fields.
            u.Dialoge.Bei("frmAnschlusspunkt") = Sub(f)
                                                     Dim dlg = CType(f, Global.Galileo.frmAnschlusspunkt)
                                                     dlg.dgvPunktdaten.Rows(3).Cells("Name").Value = "Turm, Nord"
                                                     dlg.btSpeichern.PerformClick()
                                                 End Sub
            u.Haupt.Anschlusspunkte.PerformClick()
            u.Einlesen()
            Assert.Empty(u.Dialoge.Texte)
            punkte = u.Haupt.GravPunkte.colGravPunkte.Cast(Of Global.Galileo.clsGravPunkt).ToDictionary(Function(p) p.pkz)
            Assert.Equal("Punkt 2, Turm", punkte("1234500002").name)
            Assert.Equal("Turm, Nord", punkte("1234500004").name)
        End Using
    End Sub

    <Fact>
    Public Sub BKGAusgabe_HaengtAnUndZaehltMessungenJePunkt()
        Using u As New Umgebung
            u.Einlesen()
            ' Point 5 is listed but never measured.
            File.AppendAllText(u.Datei("beispiel.ps"), "1234500005,0,100,000,50.96000,7.05000,100,60.000,100,,-0.3086,0.0,Punkt 5" & vbLf)
            Dim punkte As New Global.Galileo.ClsGravPunktdatei
            punkte.Read(u.Datei("beispiel.ps"), 1, New Collection)
            ' Each pass constructs a new clsBKGAusgabe on the same file.
            For durchgang = 1 To 2
                Dim ausgabe As New Global.Galileo.clsBKGAusgabe(u.Datei("bkg.csv"), punkte, u.Haupt.GravMessung)
            Next
            Dim zeilen = File.ReadAllLines(u.Datei("bkg.csv"))
            Assert.Equal(";;Position;;", zeilen(0))
            ' The header stays at the top only. The second pass appends four more data rows, which
            ' gives eight. The last field counts measurements: 4 for point 1 and 3 for each other
            ' point. Point 5 gets no row.
            Assert.Equal({"4", "3", "3", "3", "4", "3", "3", "3"}, zeilen.Skip(2).Select(Function(z) z.Split(";"c).Last()))
            Assert.StartsWith("1234500001;15.03.2021;", zeilen(2))
        End Using
    End Sub

    <Fact>
    Public Sub GeraeteblockOhneGueltigkeitsdatenGiltImmer()
        Using u As New Umgebung
            ' A validity period written as "- -": from the earliest date, with no end.
            File.WriteAllText(u.Datei("beispiel.gs"), File.ReadAllText(u.Datei("beispiel.gs")).Replace("01.01.2000 31.12.2099", "- -"))
            Dim g = Schwerewerte(Auswerten(u))
            For Each p In Wahr
                Assert.InRange(g(p.Key), p.Value - 0.003, p.Value + 0.003)
            Next
        End Using
        ' Empty strings assigned to datum, mf and mg must turn into the defaults "01.01.0001",
        ' "1.0" and "1.0".
        Dim block As New Global.Galileo.clsGravHT With {.datum = "", .mf = "", .mg = ""}
        Assert.Equal({"01.01.0001", "1.0", "1.0"}, {block.datum, block.mf, block.mg})
    End Sub

    <Fact>
    Public Sub MessungOhneAblesungenUndDriftbildEinesPunktes()
        Using u As New Umgebung
            ' Run 2 ends with a measurement that has no readings.
            File.AppendAllText(u.Datei("beispiel.ms"), "[M],9,""Messung Nr.9"",1,1234500001,,49.8,12.5,1000.6,0.200,12.4,PKW,0.002,3456" & vbLf)
            Dim g = Schwerewerte(Auswerten(u))
            For Each p In Wahr
                Assert.InRange(g(p.Key), p.Value - 0.003, p.Value + 0.003)
            Next
        End Using
        Using u As New Umgebung
            ' A third run that visits point 1 only.
            File.AppendAllText(u.Datei("beispiel.ms"), "[F],Fahrt3,17.03.2021,-1,0,Mustermann,1" & vbLf & "[G],LCR,G-123,1" & vbLf &
                "[M],1,""Messung Nr.1"",1,1234500001,,49.8,12.5,1005.0,0.215,12.4,PKW,0.002,3456" & vbLf & "[A],08:00:00,3456,100,0.010,1" & vbLf &
                "[M],2,""Messung Nr.2"",1,1234500001,,49.8,12.5,1005.0,0.215,12.4,PKW,0.002,3456" & vbLf & "[A],09:00:00,3456,110,0.010,1" & vbLf)
            u.Einlesen()
            Dim fahrt As Global.Galileo.clsGravFahrt = u.Haupt.GravMessung.colFah("Fahrt3")
            Using bild As New Drawing.Bitmap(800, 600)
                Dim grafik = Drawing.Graphics.FromImage(bild)
                ' Messfahrtdrift must return 0 for a run that visits a single point.
                Assert.Equal(0, fahrt.Messfahrtdrift(New Collection, grafik, 800, 600, fahrt, "G-123", u.Haupt.GravMessung, u.Haupt.GravPunkte, u.Haupt.GravHT, 1, 10, True))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Ablesung_FixFileSchreibtZeilenendenUm()
        Dim datei = Path.GetTempFileName()
        ' The file holds a lone CR between "a" and "b". The call must rewrite it as CRLF.
        File.WriteAllText(datei, "a" & vbCr & "b")
        Call New Global.Galileo.ClsGravAblesung().FixFile(datei)
        Assert.Equal("a" & vbCrLf & "b", File.ReadAllText(datei))
        File.Delete(datei)
    End Sub
End Class
