''' <summary>Jobs G1, G3, G9, G11 and G12 through Galileo's own forms.</summary>
Public Class StartTests

    <Fact>
    Public Sub G1_StartLiestOptionenUndZuletztGeoeffneteVerfahren()
        Using u As New Umgebung("Freiluftgradiente=-0,3001" & vbLf & "Geraetedatei=OHNE" & vbLf & "[RecentFiles]" & vbLf & "0=/daten/netz1.ini" & vbLf)
            Assert.Equal("-0,3001", u.Optionen.txtFreiluftgradiente.Text)
            Assert.True(u.Optionen.optOhneGeraetedatei.Checked)
            Assert.Equal("/daten/netz1.ini", u.Haupt.mVerfahren0.Text)
            Assert.True(u.Haupt.mVerfahren0.Available)
            Assert.False(u.Haupt.mVerfahren1.Available)
            Assert.StartsWith("Galileo", u.Haupt.Text)
        End Using
    End Sub

    <Fact>
    Public Sub G3_DatenEinlesenFaerbtKnopfGruen()
        Using u As New Umgebung
            u.Einlesen()
            Assert.Empty(u.Dialoge.Texte)
            Assert.Equal("Dateien sind eingeladen!", u.Haupt.cmdDateienEinlesen.Text)
            Assert.Equal(Drawing.Color.LightGreen, u.Haupt.cmdDateienEinlesen.BackColor)
            Assert.Equal(2, u.Haupt.GravMessung.colFah.Count)
            Assert.Equal(4, u.Haupt.GravPunkte.colGravPunkte.Count)
            ' Point 1 lies in UTM zone 32, given the zone number in front of the Rechtswert.
            Dim p1 As New Global.Galileo.clsGravPunkt With {.pkz = "1234500001"}
            u.Haupt.GravPunkte.GetPunkt(p1)
            Assert.StartsWith("32356437,", p1.Rechtswert)
        End Using
    End Sub

    <Fact>
    Public Sub G3_FehlerhafteDateiWirdGemeldetUndKnopfBleibtRot()
        Using u As New Umgebung
            File.WriteAllLines(u.Datei("kaputt.ms"), File.ReadAllLines(u.Datei("beispiel.ms")).Skip(1))
            u.Einlesen("kaputt.ms")
            Assert.Single(u.Dialoge.Texte)
            Assert.Contains("Fehler beim Lesen der Messdatendatei.", u.Dialoge.Texte(0))
            Assert.Equal("Dateien einlesen!", u.Haupt.cmdDateienEinlesen.Text)
            Assert.Equal(Drawing.Color.Red, u.Haupt.cmdDateienEinlesen.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub G9_AblesungAbschaltenSchreibtMessdatei()
        Using u As New Umgebung
            u.Einlesen()
            u.Dialoge.Bei("frmAblesungen") =
                Sub(f)
                    Dim dlg = CType(f, Global.Galileo.frmAblesungen)
                    Assert.Equal(26, dlg.dgvAblesungen.Rows.Count)
                    dlg.dgvAblesungen.Rows(1).Cells("AktivColumn").Value = False
                    dlg.btSpeichern.PerformClick()
                End Sub
            u.Haupt.Ablesungen.PerformClick()
            Dim zeilen = File.ReadAllLines(u.Datei("beispiel.ms"))
            Assert.Equal("[A],08:01:00,3456,463,0.010,0", zeilen(5))
            Assert.Equal("[A],08:00:00,3456,462,0.010,1", zeilen(4))
            Assert.Equal("Dateien einlesen!", u.Haupt.cmdDateienEinlesen.Text)
        End Using
    End Sub

    <Fact>
    Public Sub G11_OptionenSpeichernUndAllesAufStandard()
        Using u As New Umgebung
            u.Dialoge.Bei("FrmOptionen") =
                Sub(f)
                    Dim o = CType(f, Global.Galileo.FrmOptionen)
                    o.txtLuftdruckfaktor.Text = "0,4"
                    ' A folder of one's own for the ETERNA files; its control file opened in the text viewer.
                    o.ChkfreiWaehlbarEternaDatei.Checked = True
                    o.txtExeETERNADateien.Text = u.Datei("gezeiten/lauf")
                    o.cmdEternaEinstellungWiederherstellen.PerformClick()
                    o.cmdEternaEinstelungen.PerformClick()
                    o.optGezeitenEtgtab.Checked = True
                    o.cmdOK.PerformClick()
                End Sub
            u.Haupt.mExtrasOptionen.PerformClick()
            Dim steuerdatei = Directory.GetFiles(u.Datei("gezeiten/lauf"), "*-gezeiten-lauf.INI").Single()
            Assert.Equal(steuerdatei, File.ReadAllText(u.Datei("geoeffnet.txt")).Trim())

            Dim ini = File.ReadAllText(u.Datei("config/DalsaNix Köln/Galileo.ini"))
            Assert.Contains("Luftdruckfaktor=0,4", ini)
            Assert.Contains("Gezeitenberechnung=ETGTAB", ini)

            u.Dialoge.Bei.Clear()
            u.Dialoge.Bei("FrmOptionen") =
                Sub(f)
                    Dim o = CType(f, Global.Galileo.FrmOptionen)
                    Assert.Equal("0,4", o.txtLuftdruckfaktor.Text)
                    o.cmdStandard.PerformClick()
                    Assert.Equal("0,3", o.txtLuftdruckfaktor.Text)
                    Assert.True(o.optGezeitenETERNA.Checked)
                    o.cmdOK.PerformClick()
                End Sub
            u.Haupt.mExtrasOptionen.PerformClick()
            Assert.Contains("Luftdruckfaktor=0,3", File.ReadAllText(u.Datei("config/DalsaNix Köln/Galileo.ini")))
        End Using
    End Sub

    <Fact>
    Public Sub G12_InfoUndVersionspruefungOhneNetz()
        Using u As New Umgebung
            Dim gezeigt = False
            u.Dialoge.Bei("FrmInfo") = Sub(f)
                                           gezeigt = True
                                           f.Close()
                                       End Sub
            u.Haupt.InfoToolStripMenuItem.PerformClick()
            Assert.True(gezeigt)
            u.Haupt.AufNeueVersionPrüfenToolStripMenuItem.PerformClick()
            Assert.StartsWith("Die Prüfung konnte nicht durchgeführt werden.", u.Dialoge.Texte.Single())
        End Using
    End Sub
End Class
