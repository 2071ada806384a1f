Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

''' <summary>
''' The evaluation's tide correction by each of the three methods of the options. Galileo
''' runs as if started from a copy of the program folder (the tide programs are looked for beside
''' Galileo.exe, i.e. in Application.ExecutablePath's folder): Mono's mono_runtime_set_main_args
''' sets the argument 0 that ExecutablePath returns. The copy lacks the ETERNA control file, and
''' every test writes its own tide files.
''' </summary>
Public Class GezeitenTests
    Implements IDisposable

    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    Private ReadOnly argumente As String() = Environment.GetCommandLineArgs()
    Private ReadOnly arbeitsordner As String = Environment.CurrentDirectory

    Private Function Starte(einstellungen As String) As Umgebung
        Dim u As New Umgebung(einstellungen)
        Dim quelle = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(GezeitenTests).Assembly.Location), "..", "..", "..", "..", "out"))
        For Each name In Directory.GetFiles(quelle, "*", SearchOption.AllDirectories).Select(Function(d) d.Substring(quelle.Length)).Where(Function(d) Not d.Contains("projects"))
            Dim ziel = u.Datei("programm" & name)
            Directory.CreateDirectory(Path.GetDirectoryName(ziel))
            File.Copy(quelle & name, ziel)
        Next
        mono_runtime_set_main_args(1, {u.Datei("programm/Galileo.exe")})
        u.Einlesen()
        Return u
    End Function

    ''' <summary>Evaluates with tide correction on: the report's "Gez." column, one value per reading.</summary>
    Private Shared Function Gezeiten(u As Umgebung) As Double()
        File.Delete(u.Datei("ergebnis.txt"))
        u.Haupt.chkKorrGezeiten.Checked = True
        u.Haupt.AuswertungToolStripMenuItem.PerformClick()
        Return Regex.Matches(File.ReadAllText(u.Datei("ergebnis.txt")), "^\d\d\.\d\d\.\d{4} +\d\d:\d\d:\d\d +\d+ +\d+ +-?\d+,\d{4} +(-?\d+,\d{4}) ", RegexOptions.Multiline).
            Cast(Of Match)().Select(Function(m) CDbl(m.Groups(1).Value)).ToArray()
    End Function

    ''' <summary>The same evaluation by Gezeiten.dll agrees within a few µGal.</summary>
    ''' <summary>ETERNA, the default method: "Standardeinstellungen wiederherstellen" in the options, then OK.</summary>
    Private Shared Sub EternaStandardeinstellungen(u As Umgebung)
        u.Dialoge.Bei("FrmOptionen") = Sub(f)
                                           Dim o = CType(f, Global.Galileo.FrmOptionen)
                                           Assert.True(o.optGezeitenETERNA.Checked)
                                           o.cmdEternaEinstellungWiederherstellen.PerformClick()
                                           o.cmdOK.PerformClick()
                                       End Sub
        u.Haupt.mExtrasOptionen.PerformClick()
    End Sub

    Private Shared Sub WieDll(u As Umgebung, gez As Double())
        u.Optionen.optGezeitenDll.Checked = True
        Dim dll = Gezeiten(u)
        Assert.Equal(dll.Length, gez.Length)
        For i = 0 To gez.Length - 1
            Assert.InRange(gez(i) - dll(i), -0.003, 0.003)
        Next
    End Sub

    <Fact>
    Public Sub GezeitenDllJeAblesezeit()
        Using u = Starte("Gezeitenberechnung=DLL")
            Dim gez = Gezeiten(u)
            Assert.Empty(u.Dialoge.Texte)
            Assert.Equal(26, gez.Length)
            Assert.All(gez, Sub(g) Assert.InRange(g, -0.3, 0.3))
            Assert.InRange(gez.Max() - gez.Min(), 0.02, 0.3)

            ' Point 4 given in grid coordinates (Lagestatus 489) has its tide at the same place.
            File.WriteAllText(u.Datei("gitter.ps"), File.ReadAllText(u.Datei("beispiel.ps")).Replace("000,50.92000,7.02000", "489,32360831.070,5642795.644"))
            u.Haupt.txtPunktdatendatei.Text = u.Datei("gitter.ps")
            u.Haupt.cmdDateienEinlesen.PerformClick()
            Dim gitter = Gezeiten(u)
            Assert.Equal(gez.Length, gitter.Length)
            For i = 0 To gez.Length - 1
                Assert.InRange(gitter(i) - gez(i), -0.0002, 0.0002)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub GezeitenEtgtabMitKopieInsTemp()
        ' The program's own copy folder, removed so that this run copies the files anew.
        Dim ablage = Path.Combine(Path.GetTempPath(), "ETGTAB")
        If Directory.Exists(ablage) Then Directory.Delete(ablage, True)
        Using u = Starte("Gezeitenberechnung=ETGTAB" & vbLf & "ETGTAB Kopieren=True")
            Dim gez = Gezeiten(u)
            Assert.Empty(u.Dialoge.Texte)
            WieDll(u, gez)
        End Using
    End Sub

    <Fact>
    Public Sub GezeitenEternaNachStandardeinstellungen()
        Using u = Starte("")
            EternaStandardeinstellungen(u)
            Dim gez = Gezeiten(u)
            Assert.Equal({"Standardeinstellungen hergestellt"}, u.Dialoge.Texte)
            Assert.True(File.Exists(u.Datei("programm/et34-x-v80-gnusim/et34-ana-v80-gnusim/projects/Auswertung/PRED/600/etm/Auswertung-PRED-600-etm.prd")))
            WieDll(u, gez)
        End Using
    End Sub

    <Fact>
    Public Sub GezeitenEtgtabOhneEingabedateiImProgrammordner()
        ' etgtab.inp is the caller's own output: neither the program folder nor the copy needs it beforehand.
        Dim ablage = Path.Combine(Path.GetTempPath(), "ETGTAB")
        If Directory.Exists(ablage) Then Directory.Delete(ablage, True)
        Using u = Starte("Gezeitenberechnung=ETGTAB" & vbLf & "ETGTAB Kopieren=True")
            File.Delete(u.Datei("programm/etgtab.inp"))
            Dim kopie = Gezeiten(u)
            Assert.Empty(u.Dialoge.Texte)
            u.Optionen.ChkAblageETGTABdaten.Checked = False
            Dim gez = Gezeiten(u)
            Assert.Empty(u.Dialoge.Texte)
            Assert.Equal(kopie, gez)
            WieDll(u, gez)
        End Using
    End Sub

    <Fact>
    Public Sub GezeitenEternaMitRelativemProjektordner()
        Using u = Starte("")
            EternaStandardeinstellungen(u)
            ' A project folder of one's own, named relative to ETERNA's working folder, holding its control file.
            Dim eterna = u.Datei("programm/et34-x-v80-gnusim/et34-ana-v80-gnusim/projects/")
            Directory.CreateDirectory(eterna & "Lauf/PRED/600/etm")
            File.Copy(eterna & "Auswertung/PRED/600/etm/Auswertung-PRED-600-etm.INI", eterna & "Lauf/PRED/600/etm/Lauf-PRED-600-etm.INI")
            u.Optionen.ChkfreiWaehlbarEternaDatei.Checked = True
            u.Optionen.txtExeETERNADateien.Text = "projects\Lauf\PRED\600\etm"
            Dim gez = Gezeiten(u)
            Assert.Equal({"Standardeinstellungen hergestellt"}, u.Dialoge.Texte)
            Assert.True(File.Exists(eterna & "Lauf/PRED/600/etm/Lauf-PRED-600-etm.prd"))
            WieDll(u, gez)
            ' A project folder with no sub path: its control file is "<project>.INI".
            Directory.CreateDirectory(eterna & "Einzel")
            File.Copy(eterna & "Lauf/PRED/600/etm/Lauf-PRED-600-etm.INI", eterna & "Einzel/Einzel.INI")
            u.Optionen.txtExeETERNADateien.Text = "projects\Einzel"
            u.Optionen.optGezeitenETERNA.Checked = True
            WieDll(u, Gezeiten(u))
            Assert.True(File.Exists(eterna & "Einzel/Einzel.prd"))
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mono_runtime_set_main_args(argumente.Length, argumente)
        Environment.CurrentDirectory = arbeitsordner
    End Sub
End Class
