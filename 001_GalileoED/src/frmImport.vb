Imports System.IO
''' <summary>
''' Datenimport Scintrex CG6: converts the text export of a CG-6 gravimeter into a measurement file
''' (.ms) in the [5] format, as the CG5 converter does for the CG-5. Consecutive readings at one
''' station form one measurement [M]; every reading becomes one [A]. An existing target file is
''' appended to, a new one starts with [5].
''' </summary>
Public Class frmImport

    Private Sub cmdQuelle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuelle.Click
        diaOpen.Title = "Datendatei (CG6) auswählen"
        diaOpen.Filter = "Datendateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        diaOpen.FileName = "*.txt"
        If diaOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtQuelle.Text = diaOpen.FileName
            ' The target is named after the export, e.g. "a.txt" gives "a.ms".
            txtZiel.Text = Path.ChangeExtension(diaOpen.FileName, "ms")
        End If
    End Sub

    Private Sub cmdZiel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZiel.Click
        diaSave.Title = "Messdatendatei (Galileo) auswählen"
        diaSave.Filter = "Messdatendateien (*.ms)|*.ms|Alle Dateien (*.*)|*.*"
        diaSave.FileName = txtZiel.Text
        ' The import appends to an existing file, so choosing one is no overwrite.
        diaSave.OverwritePrompt = False
        If diaSave.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtZiel.Text = diaSave.FileName
        End If
    End Sub

    Private Sub cmdSchliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchliessen.Click
        Me.Close()
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        If Not File.Exists(txtQuelle.Text) Then
            MsgBox("Datendatei '" & txtQuelle.Text & "' nicht gefunden.")
            Exit Sub
        End If
        ' Checked before writing, so the final message can tell appended from created.
        Dim zielVorhanden As Boolean = File.Exists(txtZiel.Text)
        Dim zeilen As New List(Of String)
        If zielVorhanden Then
            zeilen.AddRange(File.ReadAllLines(txtZiel.Text))
        Else
            zeilen.Add("[5]")
        End If

        Dim fehler As String = Umsetzen(File.ReadAllLines(txtQuelle.Text), zeilen)
        If fehler <> "" Then
            MsgBox("Datenumsetzung abgebrochen: " & fehler)
            Exit Sub
        End If
        File.WriteAllLines(txtZiel.Text, zeilen)

        If zielVorhanden Then
            MsgBox("Datenumsetzung beendet. Zieldatei ergänzt.")
        Else
            MsgBox("Datenumsetzung beendet. Zieldatei erstellt.")
        End If
    End Sub

    ''' <summary>
    ''' Header lines start with "/": the serial number and the operator are taken from theirs, and
    ''' the line "/Station ..." names the tab-separated columns of the reading lines below it.
    ''' Appends [F], [G], [M] and [A] lines to ziel; returns an error text, or "" when done.
    ''' </summary>
    Private Function Umsetzen(ByVal quelle() As String, ByVal ziel As List(Of String)) As String
        Dim instrument As String = ""
        Dim beobachter As String = ""
        Dim spalten() As String = Nothing
        Dim ablesungen As New List(Of String())

        For Each zeile As String In quelle
            If zeile.Trim = "" Then Continue For
            If zeile.StartsWith("/") Then
                If zeile.IndexOf("Instrument Serial Number:") >= 0 Then instrument = Kopfwert(zeile)
                If zeile.IndexOf("Operator:") >= 0 Then beobachter = Kopfwert(zeile)
                If zeile.StartsWith("/Station") Then spalten = zeile.Substring(1).Split(ControlChars.Tab)
            ElseIf spalten IsNot Nothing Then
                ablesungen.Add(zeile.Split(ControlChars.Tab))
            End If
        Next
        If spalten Is Nothing Then Return "die Kopfzeile der Spalten (/Station ...) fehlt."
        If ablesungen.Count = 0 Then Return "die Datei enthält keine Ablesungen."

        Dim iStation As Integer = Array.IndexOf(spalten, "Station")
        Dim iDatum As Integer = Array.IndexOf(spalten, "Date")
        Dim iZeit As Integer = Array.IndexOf(spalten, "Time")
        Dim iWert As Integer = Array.IndexOf(spalten, "CorrGrav")
        Dim iSd As Integer = Array.IndexOf(spalten, "StdDev")
        Dim iHoehe As Integer = Array.IndexOf(spalten, "InstrHeight")
        If iStation < 0 Or iDatum < 0 Or iZeit < 0 Or iWert < 0 Or iSd < 0 Then
            Return "eine der Spalten Station, Date, Time, CorrGrav, StdDev fehlt."
        End If

        ' Like the CG5 converter: the last three characters of the serial number name the
        ' instrument, the run is named after date and instrument. The CG-6 records UTC, so the
        ' time reference is 0.
        If instrument.Length > 3 Then instrument = instrument.Substring(instrument.Length - 3)
        Dim datum As String = Date.ParseExact(ablesungen(0)(iDatum), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture).ToString("dd.MM.yyyy")
        ziel.Add("[F]," & datum & "_" & instrument & "," & datum & ",0,0," & beobachter & ",1")
        ziel.Add("[G],SCT," & instrument & ",1")

        Dim n As Integer = 0
        Dim von As Integer = 0
        For i As Integer = 1 To ablesungen.Count
            ' A station ends where the next reading names another one (or the file ends).
            If i < ablesungen.Count AndAlso ablesungen(i)(iStation) = ablesungen(von)(iStation) Then Continue For

            Dim summeKehrwerte As Double = 0
            For j As Integer = von To i - 1
                summeKehrwerte += 1 / Val(ablesungen(j)(iSd))
            Next
            ' Harmonic mean of the standard deviations, as the CG5 converter writes it.
            Dim sd As String = Format(1 / (summeKehrwerte / (i - von)), "0.000").Replace(",", ".")
            Dim hoehe As String = If(iHoehe >= 0, ablesungen(von)(iHoehe), "")
            n += 1
            ziel.Add("[M],0,""Messung Nr." & n & """,1," & ablesungen(von)(iStation) & ",,,,," & hoehe & ",,1," & sd & "," & Zaehlwerk(ablesungen(von)(iWert))(0))
            For j As Integer = von To i - 1
                Dim wert() As String = Zaehlwerk(ablesungen(j)(iWert))
                ziel.Add("[A]," & ablesungen(j)(iZeit) & "," & wert(0) & "," & wert(1) & ",0")
            Next
            von = i
        Next
        Return ""
    End Function

    Private Function Kopfwert(ByVal zeile As String) As String
        Return zeile.Substring(zeile.IndexOf(":") + 1).Trim()
    End Function

    ''' <summary>
    ''' Counter and dial of a value in mGal: the whole mGal and the thousandths, e.g. 3876.18512
    ''' gives "3876" and "185".
    ''' </summary>
    Private Function Zaehlwerk(ByVal wert As String) As String()
        Return Math.Round(Val(wert), 3).ToString("0.000", Globalization.CultureInfo.InvariantCulture).Split("."c)
    End Function

End Class
