' Code-behind helpers for the main form. They rewrite separators in strings, track the
' unsaved-changes flag, save and restore the current file and the three combo selections in the
' "Optionen" section of Ini, and set menu states from a flag string. Statusanzeige updates the
' flag and the save controls, then calls StandSave, so every change of state is persisted at once.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Under the default binary string comparison, the characters strictly between "+" and "0" are
    ''' comma, minus, period and slash, and each becomes a colon. For example, "12,5-3" becomes
    ''' "12:5:3". Nothing is returned as Nothing, and an empty string gives "".
    ''' </summary>
    Public Function KommaToDoppelPunkt(txt As String) As String
        Dim pos As Integer, txtOut As String

        txtOut = ""
        If txt Is Nothing Then Return txt
        For pos = 0 To txt.Length - 1
            If txt.Substring(pos, 1) > "+" And _
               txt.Substring(pos, 1) < "0" _
            Then
                txtOut = txtOut & ":"
            Else
                txtOut = txtOut & txt.Substring(pos, 1)
            End If
        Next pos
        Return txtOut
    End Function

    ''' <summary>
    ''' Only commas are replaced, so "1,5" becomes "1.5". Periods already present are kept, so
    ''' "1.000,5" becomes "1.000.5".
    ''' </summary>
    Public Function KommaToPunkt(txt As String) As String
        Dim pos As Integer, txtOut As String

        txtOut = ""
        If txt Is Nothing Then Return txt
        For pos = 0 To txt.Length - 1
            If txt.Substring(pos, 1) = "," Then
                txtOut = txtOut & "."
            Else
                txtOut = txtOut & txt.Substring(pos, 1)
            End If
        Next pos
        Return txtOut
    End Function

    Private Sub Statusanzeige(veraendert As Boolean)
        GravMessung.veraendert = veraendert
        SpeichernToolStripMenuItem.Enabled = GravMessung.veraendert
        SpeichernAlsToolStripMenuItem.Enabled = GravMessung.veraendert
        cmdSave.Enabled = GravMessung.veraendert
        ' The first status item shows the flag as text, "True" or "False".
        StatusStrip1.Items(0).Text = CStr(GravMessung.veraendert)
        StandSave()
    End Sub
    Private Sub StandSave()
        ' StandRead uses these same section and key names, so a key renamed here must also be
        ' renamed there.
        Ini.Write("Optionen", "Aktuell Datei", GravMessung.dateiname, "")
        Ini.Write("Optionen", "Aktuell Fah", cmbFah.Text, "")
        Ini.Write("Optionen", "Aktuell Gms", cmbGms.Text, "")
        Ini.Write("Optionen", "Aktuell Mes", cmbMes.Text, "")
    End Sub
    Private Sub StandRead(ByRef strDatei As String, ByRef strFah As String, ByRef strGms As String, ByRef strMes As String)
        ' Each key that is missing reads back as the empty default.
        strDatei = Ini.Read("Optionen", "Aktuell Datei", "", "")
        strFah = Ini.Read("Optionen", "Aktuell Fah", "", "")
        strGms = Ini.Read("Optionen", "Aktuell Gms", "", "")
        strMes = Ini.Read("Optionen", "Aktuell Mes", "", "")
    End Sub
    ''' <summary>
    ''' datei needs at least five characters, otherwise Substring throws. Positions 0 to 4 are Weiter,
    ''' Neu, Öffnen, Speichern and Speichern als. "1" enables and "0" disables an item, and any
    ''' other character leaves that item's state unchanged. For example, "01100" enables only Neu
    ''' and Öffnen.
    ''' </summary>
    Private Sub DisplayForm(datei As String, fah As String, gms As String, mes As String, abl As String)
        If datei.Substring(0, 1) = "0" Then WeiterToolStripMenuItem.Enabled = False
        If datei.Substring(0, 1) = "1" Then WeiterToolStripMenuItem.Enabled = True
        If datei.Substring(1, 1) = "0" Then NeuToolStripMenuItem.Enabled = False
        If datei.Substring(1, 1) = "1" Then NeuToolStripMenuItem.Enabled = True
        If datei.Substring(2, 1) = "0" Then ÖffnenToolStripMenuItem.Enabled = False
        If datei.Substring(2, 1) = "1" Then ÖffnenToolStripMenuItem.Enabled = True
        If datei.Substring(3, 1) = "0" Then SpeichernToolStripMenuItem.Enabled = False
        If datei.Substring(3, 1) = "1" Then SpeichernToolStripMenuItem.Enabled = True
        If datei.Substring(4, 1) = "0" Then SpeichernAlsToolStripMenuItem.Enabled = False
        If datei.Substring(4, 1) = "1" Then SpeichernAlsToolStripMenuItem.Enabled = True

        ' The other four arguments are passed unchanged to the display method for their own area.
        DisplayFormFah(fah)
        DisplayFormGms(gms)
        DisplayFormMes(mes)
        DisplayFormAbl(abl)
    End Sub
End Class
