<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs the converter through its own form.</summary>
Public Class FrmMainTests
    ''' <summary>
    ''' A fresh folder name per test-class instance, so the dump, target and log files of one test
    ''' never meet those of another.
    ''' </summary>
    Private ReadOnly ordner As String = Path.Combine(Path.GetTempPath(), "cg5test_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(ordner)
    End Sub

    ''' <summary>
    ''' Writes the dump text to dump.txt, opens the form, points it at that file and at dump.ms and
    ''' dump.pro.txt in the same folder, sets the default options, clicks Start and returns both
    ''' output files with the dialog texts. The target name is fixed, so a second call on the same
    ''' instance appends to the first result.
    ''' </summary>
    Private Function Umsetzen(dump As String, Optional setze As Action(Of frmMain) = Nothing) As (ms As String, pro As String, meldungen As List(Of String))
        Dim quelle = Path.Combine(ordner, "dump.txt")
        File.WriteAllText(quelle, dump)
        Using dialoge As New Dialoge, f As New frmMain
            f.Show()
            Dialoge.Abarbeiten()
            f.txtCG5.Text = quelle
            f.txtGalileo.Text = Path.Combine(ordner, "dump.ms")
            f.txtProtokoll.Text = Path.Combine(ordner, "dump.pro.txt")
            ' Defaults for every call: chk1 on with upd1 at 0.05, chk2 and chk3 off, chk4 on;
            ' setze runs after this and can override any of them.
            f.chk1.Checked = True : f.upd1.Value = 0.05D
            f.chk2.Checked = False : f.chk3.Checked = False : f.chk4.Checked = True
            If setze IsNot Nothing Then setze(f)
            f.cmdStart.PerformClick()
            ' Both files are read right after the click, so the conversion must have finished by
            ' the time PerformClick returns.
            Return (File.ReadAllText(f.txtGalileo.Text), File.ReadAllText(f.txtProtokoll.Text), dialoge.Texte)
        End Using
    End Function

    ''' <summary>
    ''' Relative path, resolved against the current directory; shared, so it is read once for all
    ''' tests.
    ''' </summary>
    Private Shared ReadOnly Beispiel As String = File.ReadAllText("cg5_beispiel.txt")

    <Fact>
    Public Sub WandeltDumpUmUndErgaenztVorhandeneDatei()
        Dim erwartet = "[F],21.05.2009_123,21.05.2009,1,0,MUELLER,1" & vbCrLf &
            "[G],SCT,123,1" & vbCrLf &
            "[M],0,""Messung Nr.1"",1,0000100001,,,,1008.3,0.215,,1,0.012,3876" & vbCrLf &
            "[A],09:16:43,3876,186,0" & vbCrLf &
            "[M],0,""Messung Nr.2"",1,0000100002,,,,1007.9,0.198,,1,0.014,3912" & vbCrLf &
            "[A],09:46:57,3912,402,0" & vbCrLf &
            "[M],0,""Messung Nr.3"",1,0000100001,,,,,0.220,,1,0.012,3876" & vbCrLf &
            "[A],10:21:15,3876,192,0" & vbCrLf
        ' The expected lines are written with CRLF and compared in the platform's line ending.
        erwartet = erwartet.Replace(vbCrLf, Environment.NewLine)
        Dim erst = Umsetzen(Beispiel)
        ' A newly created target starts with the "[5]" line, followed by the records.
        Assert.Equal("[5]" & Environment.NewLine & erwartet, erst.ms)
        Assert.Equal({"0000100001 / 09:17:30 Standardabweichung überschritten",
                      "0000100002 / 09:46:10 Ausschluss durch Notezeile"},
                     erst.pro.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries))
        Assert.Equal({"Datenumsetzung beendet. Zieldatei erstellt."}, erst.meldungen)

        Dim zweit = Umsetzen(Beispiel)
        ' The second run appends the same records without another "[5]" line.
        Assert.Equal("[5]" & Environment.NewLine & erwartet & erwartet, zweit.ms)
        Assert.Equal({"Datenumsetzung beendet. Zieldatei ergänzt."}, zweit.meldungen)
    End Sub

    <Fact>
    Public Sub AusreisserUndDriftfilterUndFesteSd()
        ' Station 1: the 3rd reading lies 0.054 mGal off the mean; station 2 drifts 0.045 mGal in
        ' 4 minutes, so only its last reading is kept, at a whole minute; the fixed sd is written.
        Dim ergebnis = Umsetzen(Beispiel.Replace("3912.403", "3912.432").Replace("3912.402 0.016", "3912.447 0.016").Replace("09:48:30", "09:49:00"),
                                Sub(f)
                                    f.chk1.Checked = False
                                    f.chk2.Checked = True : f.upd2.Value = 0.03D
                                    f.chk3.Checked = True : f.upd3.Value = 0.005D
                                    f.chk4.Checked = False : f.txtSdDefault.Text = "0.020"
                                End Sub)
        ' With empty lines dropped, index 0 is "[5]", 1 is [F], 2 is [G], 3 the first [M], 4 its
        ' [A], 5 the second [M] and 6 its [A].
        Dim zeilen = ergebnis.ms.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        ' 0.020 comes from txtSdDefault, since chk4 is off here.
        Assert.Equal("[M],0,""Messung Nr.1"",1,0000100001,,,,1008.3,0.215,,1,0.020,3876", zeilen(3))
        Assert.Equal("[A],09:16:43,3876,186,0", zeilen(4))
        Assert.Equal("[A],09:49:00,3912,447,0", zeilen(6))
        Assert.Contains("0000100001 / 09:17:30 Grenzwert für Ausreißer überschritten (0,041 mGal)", ergebnis.pro)
        Assert.Contains("0000100002 / 09:49:00 Grenzwert für Drift überschritten", ergebnis.pro)
    End Sub

    <Fact>
    Public Sub Notezeile999VerwirftAlleAblesungen()
        Dim ergebnis = Umsetzen(Beispiel.Replace("1007.9+2", "1007.9+999"))
        Assert.DoesNotContain("0000100002", ergebnis.ms)
        Assert.Contains("0000100002 Ausschluß aller Ablesungen durch Notezeile '999'", ergebnis.pro)
        ' Once station 2 is dropped, the station that was "Messung Nr.3" is written as "Messung
        ' Nr.2", so the numbering follows the written records.
        Assert.Contains("""Messung Nr.2"",1,0000100001", ergebnis.ms)
    End Sub

    <Fact>
    Public Sub LeereNotezeileUndLesefehler()
        ' Note lines with nothing after the note column: like any other note they close the
        ' (here already closed) station.
        Dim erwartet = Umsetzen(Beispiel).ms
        ' Deleted so that this run creates the file instead of appending, which makes it
        ' comparable with erwartet.
        File.Delete(Path.Combine(ordner, "dump.ms"))
        ' Inserts one note line with only spaces after "Note:" and one with nothing after it,
        ' right after the first note.
        Dim ergebnis = Umsetzen(Beispiel.Replace("/  Note:   1008.3" & vbLf, "/  Note:   1008.3" & vbLf & "/  Note:   " & vbLf & "/  Note:" & vbLf))
        Assert.Equal(erwartet, ergebnis.ms)
        Assert.Equal({"Datenumsetzung beendet. Zieldatei erstellt."}, ergebnis.meldungen)

        ' The target file cannot be read (another program holds it): it keeps its content.
        Dim ziel = Path.Combine(ordner, "dump.ms")
        Using dialoge As New Dialoge, f As New frmMain
            f.Show()
            Dialoge.Abarbeiten()
            f.txtCG5.Text = Path.Combine(ordner, "dump.txt")
            f.txtGalileo.Text = ziel
            ' The open read stream shares only writing, so the program cannot read dump.ms while
            ' the click runs.
            Using New FileStream(ziel, FileMode.Open, FileAccess.Read, FileShare.Write)
                f.cmdStart.PerformClick()
            End Using
            ' The file is unchanged, a single message names it, and both buttons are enabled
            ' again.
            Assert.Equal(erwartet, File.ReadAllText(ziel))
            Assert.Single(dialoge.Texte)
            Assert.Contains("dump.ms", dialoge.Texte(0))
            Assert.True(f.cmdStart.Enabled And f.cmdSchliessen.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub EingabenWerdenBeimNaechstenStartWiederhergestellt()
        ' The first form saves its inputs; the second form below must show them without any setup.
        Umsetzen(Beispiel, Sub(f)
                               f.chk2.Checked = True : f.upd2.Value = 0.025D
                               f.chk4.Checked = False : f.txtSdDefault.Text = "0.030"
                           End Sub)
        Using dialoge As New Dialoge, f As New frmMain
            f.Show()
            Dialoge.Abarbeiten()
            Assert.Equal(Path.Combine(ordner, "dump.txt"), f.txtCG5.Text)
            Assert.Equal(Path.Combine(ordner, "dump.ms"), f.txtGalileo.Text)
            Assert.True(f.chk2.Checked)
            Assert.Equal(0.025D, f.upd2.Value)
            Assert.False(f.chk4.Checked)
            ' chk3 stays off because Umsetzen set it off and setze left it unchanged.
            Assert.False(f.chk3.Checked)
            Assert.Equal("0.030", f.txtSdDefault.Text)
        End Using
    End Sub
End Class
