''' <summary>Start, procedure fields, reading the files, evaluation settings, switching readings off, options and info through Galileo's own forms.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartLiestOptionenUndZuletztGeoeffneteVerfahren()
        ' Settings given in Galileo.ini form: a decimal comma, Geraetedatei=OHNE and a RecentFiles
        ' section with one entry.
        Using u As New Umgebung("Freiluftgradiente=-0,3001" & vbLf & "Geraetedatei=OHNE" & vbLf & "[RecentFiles]" & vbLf & "0=/daten/netz1.ini" & vbLf)
            Assert.Equal("-0,3001", u.Optionen.txtFreiluftgradiente.Text)
            Assert.True(u.Optionen.optOhneGeraetedatei.Checked)
            ' The single recent entry fills menu item 0 and leaves item 1 hidden.
            Assert.Equal("/daten/netz1.ini", u.Haupt.mVerfahren0.Text)
            Assert.True(u.Haupt.mVerfahren0.Available)
            Assert.False(u.Haupt.mVerfahren1.Available)
            Assert.StartsWith("Galileo", u.Haupt.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LeereFelderImVerfahrenUndMfEingabe()
        Using u As New Umgebung
            ' Two procedure files; in the second the Nachweis file and the work name are empty.
            Dim a = u.Datei("a.ini"), b = u.Datei("b.ini")
            ' Both procedure files share this head; they differ only in the Nachweis file and the
            ' work name.
            Dim kopf = "[Galileo]" & vbLf & "Datei Messdaten=" & u.Datei("beispiel.ms") & vbLf & "Datei Punktdaten=" & u.Datei("beispiel.ps") & vbLf &
                "Datei Gravimeterdaten=" & u.Datei("beispiel.gs") & vbLf & "Datei Protokoll=" & u.Datei("ergebnis.txt") & vbLf
            File.WriteAllText(a, kopf & "Datei Nachweis=" & u.Datei("nachweis.txt") & vbLf & "Arbeitsname=Netz A" & vbLf)
            ' Keys present with empty values.
            File.WriteAllText(b, kopf & "Datei Nachweis=" & vbLf & "Arbeitsname=" & vbLf)
            ' The queued name answers the next file-open dialog; one name is taken per opening.
            u.Dialoge.Dateinamen.Enqueue(a)
            u.Haupt.ÖffnenToolStripMenuItem.PerformClick()
            Assert.Equal("Netz A", u.Haupt.txtArbeitsname.Text)
            u.Dialoge.Dateinamen.Enqueue(b)
            u.Haupt.ÖffnenToolStripMenuItem.PerformClick()
            ' Empty keys clear the fields instead of keeping the values from a.ini.
            Assert.Equal("", u.Haupt.txtArbeitsname.Text)
            Assert.Equal("", u.Haupt.txtNachweisdatei.Text)

            ' The mf factor typed key by key at the caret: the dot becomes a comma in place.
            u.Haupt.txtmfvdA.Text = ""
            For Each zeichen In "1.25"
                ' Each assignment inserts one character at the caret, so the text passes through
                ' "1", "1." and so on, and the dot must turn into a comma as it arrives, giving
                ' "1,25".
                u.Haupt.txtmfvdA.SelectedText = zeichen
            Next
            Assert.Equal("1,25", u.Haupt.txtmfvdA.Text)
            Assert.Empty(u.Dialoge.Texte)
        End Using
    End Sub

    <Fact>
    Public Sub DatenEinlesenFaerbtKnopfGruen()
        Using u As New Umgebung
            u.Einlesen()
            Assert.Empty(u.Dialoge.Texte)
            Assert.Equal("Dateien sind eingeladen!", u.Haupt.cmdDateienEinlesen.Text)
            Assert.Equal(Drawing.Color.LightGreen, u.Haupt.cmdDateienEinlesen.BackColor)
            ' The example data hold two runs and four points.
            Assert.Equal(2, u.Haupt.GravMessung.colFah.Count)
            Assert.Equal(4, u.Haupt.GravPunkte.colGravPunkte.Count)
            ' Point 1 lies in UTM zone 32, given the zone number in front of the Rechtswert.
            Dim p1 As New Global.Galileo.clsGravPunkt With {.pkz = "1234500001"}
            u.Haupt.GravPunkte.GetPunkt(p1)
            ' The Rechtswert begins with the zone number 32 followed by 356437 and a decimal
            ' comma.
            Assert.StartsWith("32356437,", p1.Rechtswert)
        End Using
    End Sub

    <Fact>
    Public Sub FehlerhafteDateiWirdGemeldetUndKnopfBleibtRot()
        Using u As New Umgebung
            ' Dropping the first line leaves a measurement file that cannot be read, while the
            ' point and device files stay intact.
            File.WriteAllLines(u.Datei("kaputt.ms"), File.ReadAllLines(u.Datei("beispiel.ms")).Skip(1))
            u.Einlesen("kaputt.ms")
            ' Exactly one message, and it names only the measurement file.
            Assert.Single(u.Dialoge.Texte)
            Assert.Contains("Fehler beim Lesen der Messdatendatei.", u.Dialoge.Texte(0))
            ' The point and device files are sound: the measurement file's messages are not theirs.
            Assert.DoesNotContain("Punktdatendatei", u.Dialoge.Texte(0))
            Assert.DoesNotContain("Gerätedatendatei", u.Dialoge.Texte(0))
            Assert.Equal("Dateien einlesen!", u.Haupt.cmdDateienEinlesen.Text)
            ' The button stays in its unread state and turns red.
            Assert.Equal(Drawing.Color.Red, u.Haupt.cmdDateienEinlesen.BackColor)
        End Using
    End Sub

    ''' <summary>
    ''' A third run, measured with a cubic drift allowed, repeats only its first point; and a
    ''' fifth point, measured in the first run with its measurement switched off, leaves the
    ''' evaluation.
    ''' </summary>
    <Fact>
    Public Sub DriftgradKlaffungenUndGrafikdateien()
        Using u As New Umgebung
            ' Point 5 is appended with its own coordinates and name.
            File.AppendAllText(u.Datei("beispiel.ps"), "1234500005,0,100,000,50.96000,7.05000,100,60.000,100,,-0.3086,0.0,Punkt 5" & vbLf)
            Dim ms = File.ReadAllLines(u.Datei("beispiel.ms")).ToList()
            ' Index 12 lies inside the first run; this measurement's [M] line carries 0 in its
            ' fourth field where the third run's lines carry 1.
            ms.InsertRange(12, {"[M],8,""Messung Nr.8"",0,1234500005,,49.8,12.5,1000.0,0.210,12.4,PKW,0.002,3449", "[A],09:15:00,3449,100,0.010,1"})
            ' The third run visits points 1, 2, 3 and 1 again, so only point 1 is repeated.
            ms.AddRange({"[F],Fahrt3,17.03.2021,-1,0,Mustermann,1", "[G],LCR,G-123,3",
                "[M],1,""Messung Nr.1"",1,1234500001,,49.8,12.5,1000.6,0.200,12.4,PKW,0.002,3456", "[A],08:00:00,3456,462,0.010,1",
                "[M],2,""Messung Nr.2"",1,1234500002,,49.8,12.5,1000.3,0.215,12.4,PKW,0.002,3451", "[A],08:30:00,3451,018,0.010,1",
                "[M],3,""Messung Nr.3"",1,1234500003,,49.8,12.5,999.6,0.205,12.4,PKW,0.002,3445", "[A],09:00:00,3445,340,0.010,1",
                "[M],4,""Messung Nr.4"",1,1234500001,,49.8,12.5,1003.0,0.215,12.4,PKW,0.002,3456", "[A],11:00:00,3456,418,0.010,1"})
            File.WriteAllLines(u.Datei("beispiel.ms"), ms)
            u.Einlesen()
            ' Tide correction is off and graphic files are on, written to the two paths set next.
            u.Haupt.chkKorrGezeiten.Checked = False
            u.Haupt.chkGrafikdatei.Checked = True
            u.Haupt.txtGrafikdatei1.Text = u.Datei("punkte.gis")
            u.Haupt.txtGrafikdatei2.Text = u.Datei("strecken.gis")
            u.Haupt.AuswertungToolStripMenuItem.PerformClick()
            ' The evaluation writes ergebnis.txp beside ergebnis.txt.
            Dim txp = File.ReadAllText(u.Datei("ergebnis.txp"))
            ' Two of the four measurements are the only ones at their points: degree 4 - 2.
            Assert.Contains("Fahrt3,G-123=2,", txp)
            ' Gaps with a decimal point, as in the other sections.
            Dim klaffungen = txp.Substring(txp.IndexOf("[Klaffungen]")).Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            ' The header line plus four gap lines.
            Assert.Equal(5, klaffungen.Length)
            ' Each gap line is a ten-digit point number, "=", optional spaces and a number with
            ' five decimals after a point.
            Assert.All(klaffungen.Skip(1), Sub(z) Assert.Matches("^\d{10}= *-?\d+\.\d{5}$", z))
            ' Point 5 has no coordinates any more; those of point 3 are not repeated for it.
            Dim strecken = File.ReadAllText(u.Datei("strecken.gis"))
            ' Point 5's missing coordinates appear as "x y" in both lines that touch it.
            Assert.Contains("1234500003;1234500005;LINESTRING(7.00000 50.95000, x y)", strecken)
            Assert.Contains("1234500005;1234500004;LINESTRING(x y, 7.02000 50.92000)", strecken)
        End Using
    End Sub

    <Fact>
    Public Sub AblesungAbschaltenSchreibtMessdatei()
        Using u As New Umgebung
            u.Einlesen()
            u.Dialoge.Bei("frmAblesungen") =
                Sub(f)
                    Dim dlg = CType(f, Global.Galileo.frmAblesungen)
                    ' One grid row per [A] reading in beispiel.ms.
                    Assert.Equal(26, dlg.dgvAblesungen.Rows.Count)
                    dlg.dgvAblesungen.Rows(1).Cells("AktivColumn").Value = False
                    dlg.btSpeichern.PerformClick()
                End Sub
            u.Haupt.Ablesungen.PerformClick()
            Dim zeilen = File.ReadAllLines(u.Datei("beispiel.ms"))
            ' Only the last field changes, from 1 to 0; the first reading keeps its 1.
            Assert.Equal("[A],08:01:00,3456,463,0.010,0", zeilen(5))
            Assert.Equal("[A],08:00:00,3456,462,0.010,1", zeilen(4))
            ' Saving the readings, like saving points, leaves the data to be read again.
            Assert.Equal("Dateien einlesen!", u.Haupt.cmdDateienEinlesen.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OptionenSpeichernUndAllesAufStandard()
        Using u As New Umgebung
            u.Dialoge.Bei("FrmOptionen") =
                Sub(f)
                    Dim o = CType(f, Global.Galileo.FrmOptionen)
                    o.txtLuftdruckfaktor.Text = "0,4"
                    ' A folder of one's own for the ETERNA files; its control file opened in the text viewer.
                    o.ChkfreiWaehlbarEternaDatei.Checked = True
                    ' An absolute folder; the control file's name is built from its path parts, so
                    ' it ends in "-gezeiten-lauf.INI".
                    o.txtExeETERNADateien.Text = u.Datei("gezeiten/lauf")
                    o.cmdEternaEinstellungWiederherstellen.PerformClick()
                    ' Restoring the defaults writes the control file, and this button then opens
                    ' it in the text viewer, which records the path in geoeffnet.txt.
                    o.cmdEternaEinstelungen.PerformClick()
                    o.optGezeitenEtgtab.Checked = True
                    o.cmdOK.PerformClick()
                End Sub
            u.Haupt.mExtrasOptionen.PerformClick()
            ' Single() requires exactly one matching control file in that folder.
            Dim steuerdatei = Directory.GetFiles(u.Datei("gezeiten/lauf"), "*-gezeiten-lauf.INI").Single()
            Assert.Equal(steuerdatei, File.ReadAllText(u.Datei("geoeffnet.txt")).Trim())

            ' The options are stored in Galileo.ini in the config folder under the test folder,
            ' with a decimal comma kept.
            Dim ini = File.ReadAllText(u.Datei("config/DalsaNix Köln/Galileo.ini"))
            Assert.Contains("Luftdruckfaktor=0,4", ini)
            Assert.Contains("Gezeitenberechnung=ETGTAB", ini)

            ' Cleared so that the first handler does not run on the next opening.
            u.Dialoge.Bei.Clear()
            u.Dialoge.Bei("FrmOptionen") =
                Sub(f)
                    Dim o = CType(f, Global.Galileo.FrmOptionen)
                    Assert.Equal("0,4", o.txtLuftdruckfaktor.Text)
                    ' Standard resets the factor to 0,3 and the method to ETERNA, and OK then
                    ' stores it.
                    o.cmdStandard.PerformClick()
                    Assert.Equal("0,3", o.txtLuftdruckfaktor.Text)
                    Assert.True(o.optGezeitenETERNA.Checked)
                    o.cmdOK.PerformClick()
                End Sub
            u.Haupt.mExtrasOptionen.PerformClick()
            Assert.Contains("Luftdruckfaktor=0,3", File.ReadAllText(u.Datei("config/DalsaNix Köln/Galileo.ini")))
        End Using
    End Sub

    ''' <summary>
    ''' ETERNA files in a folder only one level below the drive: the control file is named after
    ''' that folder. A relative "ablage/karte" is split by the name derivation just like "C:\karte".
    ''' </summary>
    <Fact>
    Public Sub EternaOrdnerEineEbeneUnterDemLaufwerk()
        Using u As New Umgebung
            Dim vorher = Environment.CurrentDirectory
            ' Relative paths resolve against the test folder; the process-wide current folder is
            ' restored in Finally even when an assert fails.
            Environment.CurrentDirectory = u.Ordner
            Try
                u.Dialoge.Bei("DialogForm") =
                    Sub(f)
                        ' The folder picker's window is matched by its form type; its non-public
                        ' "owner" field leads to the FolderBrowserDialog, whose path is set before
                        ' OK is clicked.
                        Dim ordnerwahl = CType(f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), FolderBrowserDialog)
                        ordnerwahl.SelectedPath = "ablage/karte"
                        f.Controls.OfType(Of Button).First(Function(k) k.Text = "OK").PerformClick()
                    End Sub
                u.Dialoge.Bei("FrmOptionen") =
                    Sub(f)
                        Dim o = CType(f, Global.Galileo.FrmOptionen)
                        o.ChkfreiWaehlbarEternaDatei.Checked = True
                        o.cmdBrowseExeETERNADateien.PerformClick()
                        ' Browsing takes the chosen path into the text box as it is, still
                        ' relative.
                        Assert.Equal("ablage/karte", o.txtExeETERNADateien.Text)
                        ' A relative folder lies in ETERNA's working folder.
                        o.ChkfreiWaehlenEternaEXE.Checked = True
                        o.txtExeETERNA.Text = u.Datei("et/et34-ana-v80-gnusim/eterna.exe")
                        ' With its own eterna.exe chosen, the relative "gezeiten/lauf" resolves
                        ' below that exe's folder.
                        o.txtExeETERNADateien.Text = "gezeiten/lauf"
                        o.cmdEternaEinstellungWiederherstellen.PerformClick()
                        o.cmdEternaEinstelungen.PerformClick()
                        o.cmdOK.PerformClick()
                    End Sub
                u.Haupt.mExtrasOptionen.PerformClick()
                ' Two identical messages, one for each folder that gets a control file.
                Assert.Equal({"Standardeinstellungen hergestellt", "Standardeinstellungen hergestellt"}, u.Dialoge.Texte)
                ' One level below the folder root, the control file is named after that folder
                ' alone: "ablage/karte" gives karte.INI.
                Assert.True(File.Exists(u.Datei("ablage/karte/karte.INI")))
                ' "gezeiten/lauf" is split like "ablage/karte", its first part taken as the drive,
                ' so the file is lauf.INI and not one ending in "-gezeiten-lauf.INI".
                Dim ini = u.Datei("et/et34-ana-v80-gnusim/gezeiten/lauf/lauf.INI")
                Assert.True(File.Exists(ini))
                Assert.Equal(ini, File.ReadAllText(u.Datei("geoeffnet.txt")).Trim())
            Finally
                Environment.CurrentDirectory = vorher
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub InfoUndVersionspruefungOhneNetz()
        Using u As New Umgebung
            Dim gezeigt = False
            ' The handler only records that the info form opened and closes it.
            u.Dialoge.Bei("FrmInfo") = Sub(f)
                                           gezeigt = True
                                           f.Close()
                                       End Sub
            u.Haupt.InfoToolStripMenuItem.PerformClick()
            Assert.True(gezeigt)
            u.Haupt.AufNeueVersionPrüfenToolStripMenuItem.PerformClick()
            ' With no network reachable, the version check must end in exactly one message.
            Assert.StartsWith("Die Prüfung konnte nicht durchgeführt werden.", u.Dialoge.Texte.Single())
        End Using
    End Sub
End Class
