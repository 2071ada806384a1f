<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: a temporary folder with a copy of the example survey and its own Galileo.ini, and
''' Galileo's main form started from it as the program starts it (its default instance).
''' </summary>
Public Class Umgebung
    Implements IDisposable

    Public ReadOnly Ordner As String = Path.Combine(Path.GetTempPath(), "galileotest_" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Dialoge As New Dialoge
    Public ReadOnly Haupt As Global.Galileo.frmMain
    ''' <summary>The files handed to the text viewer (a script that records its argument).</summary>
    Public ReadOnly Property Geoeffnet As String
        Get
            Dialoge.Abarbeiten()
            Threading.Thread.Sleep(300)
            Return If(File.Exists(Datei("geoeffnet.txt")), File.ReadAllText(Datei("geoeffnet.txt")), "")
        End Get
    End Property

    Public Sub New(Optional einstellungen As String = "")
        Directory.CreateDirectory(Ordner)
        For Each d In Directory.GetFiles("examples")
            File.Copy(d, Datei(Path.GetFileName(d)))
        Next
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Datei("config"))
        File.WriteAllText(Datei("editor.sh"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Datei("geoeffnet.txt") & """" & vbLf)
        Process.Start("chmod", "+x """ & Datei("editor.sh") & """").WaitForExit()
        Directory.CreateDirectory(Datei("config/DalsaNix Köln"))
        File.WriteAllText(Datei("config/DalsaNix Köln/Galileo.ini"), "[Optionen]" & vbLf & "Editor Textdaten=" & Datei("editor.sh") & vbLf & einstellungen)
        Haupt = Global.Galileo.My.MyProject.Forms.frmMain
        Haupt.Show()
        Dialoge.Abarbeiten()
        Dialoge.Weitere.Add(Optionen)

    End Sub

    Public ReadOnly Property Optionen As Global.Galileo.FrmOptionen
        Get
            Return Global.Galileo.My.MyProject.Forms.FrmOptionen
        End Get
    End Property

    Public Function Datei(name As String) As String
        Return Path.Combine(Ordner, name)
    End Function

    ''' <summary>Names the example files and presses "Dateien einlesen!".</summary>
    Public Sub Einlesen(Optional messdaten As String = "beispiel.ms")
        Haupt.txtMessdatendatei.Text = Datei(messdaten)
        Haupt.txtPunktdatendatei.Text = Datei("beispiel.ps")
        Haupt.txtGeraetedatendatei.Text = Datei("beispiel.gs")
        Haupt.txtErgebnisdatei.Text = Datei("ergebnis.txt")
        Haupt.cmdDateienEinlesen.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.Galileo.My.MyProject.Forms.frmMain = Nothing
        Global.Galileo.My.MyProject.Forms.FrmOptionen = Nothing
        Dialoge.Dispose()
    End Sub
End Class
