Imports System.Text.RegularExpressions

''' <summary>
''' Jobs G2, G4, G6 and G7 through Galileo's main form, and the adjustment's branches (fixed and
''' free datum, scale, a singular system) through frmMain's own Ausgleichung.
''' </summary>
Public Class AuswertungTests
    ''' <summary>The gravities from which the example survey was computed (README).</summary>
    Private Shared ReadOnly Wahr As New Dictionary(Of String, Double) From {
        {"1234500001", 981123.456}, {"1234500002", 981118.024}, {"1234500003", 981112.347}, {"1234500004", 981120.781}}

    Private Shared Function Auswerten(u As Umgebung, Optional einstellen As Action(Of Global.Galileo.frmMain) = Nothing) As String
        u.Einlesen()
        u.Haupt.chkKorrGezeiten.Checked = False
        If einstellen IsNot Nothing Then einstellen(u.Haupt)
        u.Haupt.AuswertungToolStripMenuItem.PerformClick()
        Return File.ReadAllText(u.Datei("ergebnis.txt"))
    End Function

    ''' <summary>The value after "label ... :" in the report's closing summary.</summary>
    Private Shared Function Kennzahl(bericht As String, label As String) As Double
        Return CDbl(Regex.Match(bericht, Regex.Escape(label) & "[^:]*:\s*(-?[\d,]+)").Groups(1).Value)
    End Function

    ''' <summary>Adjusted gravity per PKZ from the final result table.</summary>
    Private Shared Function Schwerewerte(bericht As String) As Dictionary(Of String, Double)
        Return Regex.Matches(bericht, "^(?:AP|  ) (\d{10})  (98\d{4},\d{4})", RegexOptions.Multiline).Cast(Of Match)().
            ToDictionary(Function(m) m.Groups(1).Value, Function(m) CDbl(m.Groups(2).Value))
    End Function

    Private Shared Sub PruefeStatistik(bericht As String)
        Dim f = Kennzahl(bericht, "Redundanz (Freiheitsgrade)")
        Assert.True(f > 0)
        Assert.Equal(f, Kennzahl(bericht, "Redundanz (Kontrolle = Summe ri)"), 2)
        Dim pvv = Kennzahl(bericht, "Summe PVV aus Normalgleichungen")
        Assert.Equal(pvv, Kennzahl(bericht, "Summe PVV aus Fehlergleichungen"), 2)
        Assert.Equal(Math.Sqrt(pvv / f), Kennzahl(bericht, "Gewichtseinheitsfehler (s0)"), 2)
    End Sub

    <Fact>
    Public Sub G4_ZwangsausgleichungMitDriftGibtWahreSchwerewerte()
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
            Assert.Contains("[Messfahrten]", File.ReadAllText(u.Datei("ergebnis.txp")))
            Assert.True(File.Exists(u.Datei("nachweis.txt")))
            Assert.Contains(u.Datei("ergebnis.txt"), u.Geoeffnet)
        End Using
    End Sub

    <Fact>
    Public Sub G4_FreieAusgleichungHaeltKlaffungenImMittelNull()
        Using u As New Umgebung
            Dim bericht = Auswerten(u, Sub(h) h.optAusgleichungFrei.Checked = True)
            Dim g = Schwerewerte(bericht)
            Assert.Equal(0, (g("1234500001") - Wahr("1234500001")) + (g("1234500002") - Wahr("1234500002")), 3)
            For Each p In Wahr
                Assert.InRange(g(p.Key), p.Value - 0.004, p.Value + 0.004)
            Next
            Assert.Equal(1, Kennzahl(bericht, "Anzahl der Restriktionen"))
            PruefeStatistik(bericht)
        End Using
    End Sub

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
            Dim ausgleichung = GetType(Global.Galileo.frmMain).GetMethod("Ausgleichung", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.Equal(3701, CInt(ausgleichung.Invoke(u.Haupt, Nothing)))
            Assert.DoesNotContain("Maßstansberechnung", u.Haupt.erg(20))
        End Using
    End Sub

    <Fact>
    Public Sub G4_MassstabsunbekannteWirdGeschaetzt()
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
    Public Sub G2_VerfahrenSpeichernNeuUndOeffnen()
        Using u As New Umgebung
            Dim verfahren = u.Datei("netz1.ini")
            u.Einlesen()
            u.Haupt.txtArbeitsnummer.Text = "4711"
            u.Haupt.chkKorrMassstab.Checked = True
            ' The mf factor emptied and typed anew, with a decimal point.
            u.Haupt.txtmfvdA.Text = ""
            u.Haupt.txtmfvdA.Text = "1.2"
            u.Dialoge.Dateinamen.Enqueue(verfahren)
            u.Haupt.SpeichernUnterToolStripMenuItem.PerformClick()
            Assert.Contains("Arbeitsnummer=4711", File.ReadAllText(verfahren))
            Assert.Contains("Auswertung mf vdA=1,2", File.ReadAllText(verfahren))
            Assert.Equal(verfahren, u.Haupt.mVerfahren0.Text)

            u.Haupt.NeuToolStripMenuItem.PerformClick()
            Assert.Equal("", u.Haupt.txtArbeitsnummer.Text)
            u.Haupt.mVerfahren0.PerformClick()
            Assert.Equal("4711", u.Haupt.txtArbeitsnummer.Text)
            Assert.True(u.Haupt.chkKorrMassstab.Checked)
            Assert.Equal(u.Datei("beispiel.ms"), u.Haupt.txtMessdatendatei.Text)
            Assert.Equal("Dateien sind eingeladen!", u.Haupt.cmdDateienEinlesen.Text)

            u.Haupt.txtArbeitsnummer.Text = "4712"
            u.Haupt.SpeichernToolStripMenuItem.PerformClick()
            u.Haupt.NeuToolStripMenuItem.PerformClick()
            u.Dialoge.Dateinamen.Enqueue(verfahren)
            u.Haupt.ÖffnenToolStripMenuItem.PerformClick()
            Assert.Equal("4712", u.Haupt.txtArbeitsnummer.Text)
            Assert.Contains("0=" & verfahren, File.ReadAllText(u.Datei("config/DalsaNix Köln/Galileo.ini")))
        End Using
    End Sub

    <Fact>
    Public Sub G6_DateninhaltUndDatentestMeldetFehlendenPunkt()
        Using u As New Umgebung
            u.Einlesen()
            u.Haupt.Datentest.PerformClick()
            Assert.Equal("Datentest durchgeführt" & vbNewLine & "Keine Fehler oder Warnungen", u.Dialoge.Texte.Single())
            u.Haupt.Dateninhalt.PerformClick()
            Assert.Contains("1234500003", File.ReadAllText(u.Datei("ergebnis.txt")))
            Assert.Contains(u.Datei("ergebnis.txt"), u.Geoeffnet)
        End Using
        Using u As New Umgebung
            ' Point 4 leaves the point file, and the 2nd reading of the first measurement loses
            ' its time (a time of the wrong length reads as 00:00:00).
            File.WriteAllLines(u.Datei("beispiel.ps"), File.ReadAllLines(u.Datei("beispiel.ps")).Where(Function(z) Not z.StartsWith("1234500004")))
            Dim ms = File.ReadAllLines(u.Datei("beispiel.ms"))
            ms(5) = ms(5).Replace("08:01:00", "8:01")
            File.WriteAllLines(u.Datei("beispiel.ms"), ms)
            u.Einlesen()
            u.Haupt.Datentest.PerformClick()
            Assert.EndsWith("Es liegt mindestens ein Fehler oder eine Warnung vor", u.Dialoge.Texte.Single())
            Dim liste = File.ReadAllText(u.Datei("ergebnis.txt"))
            Assert.Contains("Punkt: 1234500004, Keine Punktdaten vorhanden", liste)
            Assert.Contains("Punkt: 1234500001, Datum: 15.03.2021, Gravimeter: G-123, Ablesung: 2 Keine Zeit angegeben", liste)
        End Using
    End Sub

    <Fact>
    Public Sub G7_PunktlisteUndAlleFehlerDerPunktdatei()
        Using u As New Umgebung
            u.Einlesen()
            u.Optionen.txtAfisdatei.Text = u.Datei("afis.txt")
            u.Haupt.PunktlisteErstellenToolStripMenuItem.PerformClick()
            Assert.Equal({"1234500001", "1234500002", "1234500003", "1234500004"}, File.ReadAllLines(u.Datei("afis.txt")))
            Assert.Equal("Punktliste """ & u.Datei("afis.txt") & """ wurde erstellt.", u.Dialoge.Texte.Single())

            File.AppendAllText(u.Datei("beispiel.ps"), "12345,0,100,000,50.9,7.0,100,60.0,100,,,,Kurz A" & vbLf & "123456,0,100,000,50.9,7.0,100,60.0,100,,,,Kurz B" & vbLf)
            u.Dialoge.Texte.Clear()
            u.Haupt.PunktlisteErstellenToolStripMenuItem.PerformClick()
            Assert.Contains("""12345"" Punktkennzeichen ist nicht 10 stellig.", u.Dialoge.Texte.Single())
            Assert.Contains("""123456"" Punktkennzeichen ist nicht 10 stellig.", u.Dialoge.Texte.Single())
        End Using
    End Sub
End Class
