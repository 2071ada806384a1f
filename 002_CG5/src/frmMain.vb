' Converts a CG5 text export into records of a target .ms file and writes a protocol of excluded
' readings, using filter settings kept in an ini file beside the executable. cmdStart_Click reads
' the whole input and any existing target file, turns header lines into [F] and [G] records, and
' collects reading lines through AblesungAdd. Whenever a Note line closes a station, it hands that
' station's readings to MessungAdd. MessungAdd drops readings by note marks and the enabled
' checks, then appends [M] and [A] records built from a weighted mean and resets the station
' fields. Because the shared TMessung and reading list carry state between these calls, MessungAdd
' must run before a new station's fields are set.
Imports System.IO
Public Class frmMain

    ''' <summary>
    ''' Loads the saved paths and options once the form is visible, so the stored values replace
    ''' whatever the controls held before.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        EingabenRead()
    End Sub

    Private Sub cmdBrowseCG5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseCG5.Click
        ' Clearing the input path first means a cancelled dialog leaves it empty, and
        ' cmdStart_Click then does nothing.
        txtCG5.Text = ""
        diaOpen.Title = "Datendatei (CG5) auswählen"
        diaOpen.Filter = "Datendateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        diaOpen.FilterIndex = 0
        diaOpen.FileName = "*.txt"
        If diaOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(diaOpen.FileName) Then
                txtCG5.Text = diaOpen.FileName
                ' The last three characters of the input path are replaced, so C:\data\a.txt gives
                ' C:\data\a.ms as target and C:\data\a.pro.txt as protocol; the rule expects a
                ' three-letter extension.
                txtGalileo.Text = txtCG5.Text.Substring(0, txtCG5.Text.Length - 3) + "ms"
                txtProtokoll.Text = txtCG5.Text.Substring(0, txtCG5.Text.Length - 3) + "pro.txt"
            End If
        End If
    End Sub

    Private Sub cmdBrowseGalileo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseGalileo.Click
        diaOpen.Title = "Messdatendatei (Galileo) auswählen"
        diaOpen.Filter = "Messdatendateien (*.ms)|*.ms|Alle Dateien (*.*)|*.*"
        diaOpen.FilterIndex = 0
        diaOpen.FileName = "*.ms"
        If diaOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtGalileo.Text = diaOpen.FileName
        End If
    End Sub

    Private Sub cmdSchliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchliessen.Click
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        ' Without an existing input file the click ends silently, before the buttons are disabled.
        If Not System.IO.File.Exists(txtCG5.Text) Then
            Exit Sub
        End If
        Dim eingabe As New StreamReader(txtCG5.Text)
        Dim zielLeser As StreamReader = Nothing
        ' Checked before anything is written, so the closing message can tell whether the target
        ' was extended or newly created.
        Dim zielVorhanden As Boolean = System.IO.File.Exists(txtGalileo.Text)
        Dim ersteStation As Boolean = True
        Dim split_Zeichen = {"+"c}
        Dim messung As New TMessung
        Dim ablesungen As New List(Of TAblesung)
        Dim zielZeilen As New List(Of String)
        Dim hilfsAblesungen As New List(Of String)
        Dim protokoll As New List(Of String)

        ' Both buttons stay disabled until the conversion ends; on a read failure the Catch
        ' re-enables them.
        cmdStart.Enabled = False
        cmdSchliessen.Enabled = False

        Try
            ' Existing target lines are kept and written back ahead of the new records, so
            ' repeated runs append to the same file.
            If System.IO.File.Exists(txtGalileo.Text) Then
                zielLeser = New StreamReader(txtGalileo.Text)
                Do
                    Dim hilfsString As String = zielLeser.ReadLine
                    If hilfsString Is Nothing Then
                        Exit Do
                    End If
                    zielZeilen.Add(hilfsString)
                Loop
            Else
                ' A new target file starts with this header line, ahead of the [F] and [G]
                ' records.
                zielZeilen.Add("[5]")
            End If


            Do
                Dim hilfsString As String = eingabe.ReadLine
                If hilfsString Is Nothing Then
                    Exit Do
                End If
                hilfsAblesungen.Add(hilfsString)
            Loop
            ' The closing marker has three characters and starts with "/", so the parsing loop
            ' passes over it like any other "/" line.
            hilfsAblesungen.Add("///")
        Catch ex As Exception
            ' A failed read ends the conversion, so the target file is left as it was.
            MsgBox(ex.Message)
            cmdStart.Enabled = True
            cmdSchliessen.Enabled = True
            Exit Sub
        Finally
            ' Runs on success and also after the Catch's Exit Sub, so both readers are closed
            ' either way.
            eingabe.Close()
            If zielLeser IsNot Nothing Then zielLeser.Close()
        End Try

        ' These start empty rather than Nothing, so an [M] record written before any Note line has
        ' an empty luftdruck, and MessungAdd finds no digits in the mark.
        messung.luftdruck = ""
        messung.mark = ""

        For i = 0 To hilfsAblesungen.Count - 1
            Dim hilfsString = hilfsAblesungen(i)
            ' Skipping lines under three characters also keeps the Substring(0, 1) test below
            ' within range.
            If hilfsString.Length < 3 Then
                Continue For
            End If
            If hilfsString.IndexOf("Instrument S/N:") >= 0 Then
                ' Header fields are cut at fixed positions: the last three characters of the
                ' serial line, the operator text from column 18 on, and ten characters from column
                ' 18 of the Client line.
                messung.instrument = hilfsString.Substring(hilfsString.Length - 3, 3)
            End If

            If hilfsString.IndexOf("Operator:") >= 0 Then
                messung.beobachter = hilfsString.Substring(18, hilfsString.Length - 18)
            End If

            If hilfsString.IndexOf("Client:") >= 0 Then
                messung.datum = hilfsString.Substring(18, 10)
            End If

            If hilfsString.IndexOf("GMT DIFF.:") >= 0 Then
                ' The one-character time difference at column 16 triggers the [F] and [G] records,
                ' which use the fields captured so far; the serial, Operator and Client lines must
                ' therefore come first, and any missing one concatenates as empty text.
                messung.zeitdiff = hilfsString.Substring(16, 1).Trim()
                zielZeilen.Add("[F]," + messung.datum + "_" + messung.instrument + "," + messung.datum + "," + messung.zeitdiff + ",0," + messung.beobachter + ",1")
                zielZeilen.Add("[G],SCT," + messung.instrument + ",1")
            End If

            If hilfsString.IndexOf("Note:") >= 0 Then
                ' PadRight makes lines shorter than 11 characters yield an empty note instead of
                ' throwing; the text after column 11 is split on "+" with empty parts dropped, so
                ' "A123456789+0.25" gives two fields, the first of length 10.
                Dim hilfsNote = hilfsString.PadRight(11).Substring(11)
                Dim noteFelder As String() = hilfsNote.Split(split_Zeichen, StringSplitOptions.RemoveEmptyEntries)
                ' A note whose first "+" field has exactly 10 characters opens a new station and
                ' closes the previous one. Any other note supplies pressure and marks and closes
                ' the current station at once, and so does an empty note.
                If noteFelder.Count > 0 AndAlso noteFelder(0).Length = 10 Then
                    If Not ersteStation Then
                        ' The previous station is flushed before its pkz and dh are overwritten;
                        ' this is skipped for the first station, so readings seen before the first
                        ' such note stay in the list and count toward that station.
                        MessungAdd(ablesungen, messung, protokoll, zielZeilen)
                    End If
                    ersteStation = False
                    If noteFelder.Count > 0 Then
                        messung.pkz = noteFelder(0)
                    End If

                    If noteFelder.Count > 1 Then
                        messung.dh = noteFelder(1)
                    End If
                Else
                    If noteFelder.Count > 0 Then
                        messung.luftdruck = noteFelder(0)
                    End If
                    If noteFelder.Count > 1 Then
                        messung.mark = noteFelder(1)
                    End If
                    ' The marks just read apply to the readings collected since the station's
                    ' opening note.
                    MessungAdd(ablesungen, messung, protokoll, zielZeilen)
                    ersteStation = False
                End If
            ElseIf hilfsString.Substring(0, 1) <> "/" Then
                ' Every other line not starting with "/" goes to AblesungAdd, which keeps only
                ' reading lines.
                AblesungAdd(hilfsString, ablesungen)
            End If
        Next

        ' Flushes the station still open at the end; if a note already closed it, the list is
        ' empty and only the fields are reset.
        MessungAdd(ablesungen, messung, protokoll, zielZeilen)
        ' The target is rewritten in full from zielZeilen, which holds the old content plus this
        ' run's records.
        Dim sw As New System.IO.StreamWriter(txtGalileo.Text)
        For Each Zeile In zielZeilen
            sw.WriteLine(Zeile)
        Next
        sw.Flush()
        sw.Close()

        Dim Datei As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(txtGalileo.Text)


        ' The protocol file is overwritten on each run and holds only this run's exclusions.
        sw = New System.IO.StreamWriter(txtProtokoll.Text)
        For Each Zeile In protokoll
            sw.WriteLine(Zeile)
        Next
        sw.Flush()
        sw.Close()

        cmdStart.Enabled = True
        cmdSchliessen.Enabled = True

        ' Settings are saved only after a completed conversion, not after a read failure or when
        ' the input is missing.
        EingabenSave()

        If zielVorhanden Then
            MsgBox("Datenumsetzung beendet. Zieldatei ergänzt.")
        Else
            MsgBox("Datenumsetzung beendet. Zieldatei erstellt.")
        End If

    End Sub

    ''' <summary>
    ''' Parses one fixed-width line and appends it as a reading when index 2 holds a "."; such a
    ''' line must reach column 93, since the time is read from columns 85 to 92.
    ''' </summary>
    Private Sub AblesungAdd(ByVal zeile As String, ByVal ablesungen As List(Of TAblesung))
        '01234567890123456789012345678901234567890123456789012345678901234567890123456789
        '2b000075 1-  1    772.38304   .482 ->    0.00   <- Y    313.3  -182.6  -15.7
        '-130232.370   0.00   0.00   0.00   0.00         -36.1     0.00 (  14:18:02)  130.0
        'd.d123456 789012 3 457890123 567-12345
        If zeile.Length > 0 Then
            If zeile.Substring(2, 1) = "." Then
                Dim ablesung As New TAblesung
                ' Val returns 0 for text that is not a number, so a blank column yields a value or
                ' deviation of 0 rather than an error.
                ablesung.scheibe = Val(zeile.Substring(35, 8))
                ablesung.sd = Val(zeile.Substring(44, 5))
                ablesung.zeit = zeile.Substring(85, 8)

                ' Converts hh:mm:ss into decimal hours for the drift fit and the mean time; for
                ' example, 14:18:02 gives 14 + 18/60 + 2/3600 ≈ 14.3006.
                ablesung.dblZeit = CInt(ablesung.zeit.Substring(0, 2)) + CInt(ablesung.zeit.Substring(3, 2)) / 60 + CInt(ablesung.zeit.Substring(6, 2)) / 60 / 60
                ablesungen.Add(ablesung)
            End If
        End If
    End Sub

    ''' <summary>
    ''' messung is a structure passed ByRef, so the running record number n and the cleared station
    ''' fields carry over to the next call; the reading list is emptied at the end in every case.
    ''' </summary>
    Private Sub MessungAdd(ByVal ablesungen As List(Of TAblesung), ByRef messung As TMessung, ByVal protokoll As List(Of String), ByVal zielZeilen As List(Of String))
        ' Mark "999" drops every reading, so the station gets no records and the filters below are
        ' skipped.
        If messung.mark = "999" Then
            protokoll.Add(messung.pkz + " Ausschluß aller Ablesungen durch Notezeile '999'")
            ablesungen.Clear()
        Else
            If Not messung.mark Is Nothing Then
                ' Logging runs forward over the unchanged list so the logged times match
                ' positions; removal then runs backward so RemoveAt never shifts an index still to
                ' be visited.
                For i = 0 To ablesungen.Count - 1
                    ' Each reading's 1-based position is searched as text in the mark, so "13"
                    ' excludes readings 1 and 3; being a substring test, "12" excludes 1, 2 and
                    ' 12.
                    If messung.mark.IndexOf(CStr(i + 1)) >= 0 Then
                        protokoll.Add(messung.pkz + " / " + ablesungen.Item(i).zeit + " Ausschluss durch Notezeile")
                    End If
                Next
                For i = ablesungen.Count - 1 To 0 Step -1
                    If messung.mark.IndexOf(CStr(i + 1)) >= 0 Then
                        ablesungen.RemoveAt(i)
                    End If
                Next
            End If

            If chk1.Checked Then
                If ablesungen.Count > 0 Then
                    For i = 0 To ablesungen.Count - 1
                        ' Drops readings whose absolute standard deviation exceeds the upd1 limit,
                        ' with the same log-then-remove order.
                        If Math.Abs(ablesungen.Item(i).sd) > upd1.Value Then
                            protokoll.Add(messung.pkz + " / " + ablesungen.Item(i).zeit + " Standardabweichung überschritten")
                        End If
                    Next
                    For i = ablesungen.Count - 1 To 0 Step -1
                        If Math.Abs(ablesungen.Item(i).sd) > upd1.Value Then
                            ablesungen.RemoveAt(i)
                        End If
                    Next
                End If
            End If
            If chk2.Checked Then
                If ablesungen.Count > 0 Then
                    Dim summeScheibe As Double = 0
                    Dim durchschnittScheibe As Double = 0
                    For i = 0 To ablesungen.Count - 1
                        summeScheibe += ablesungen.Item(i).scheibe
                    Next
                    ' The mean is taken once over all remaining readings, outliers included; for
                    ' example, 10.000, 10.002 and 10.100 give 10.034, and with a limit of 0.05
                    ' only the third, 0.066 off, is removed.
                    durchschnittScheibe = summeScheibe / ablesungen.Count
                    For i = 0 To ablesungen.Count - 1
                        If Math.Abs(ablesungen.Item(i).scheibe - durchschnittScheibe) > upd2.Value Then
                            protokoll.Add(messung.pkz + " / " + ablesungen.Item(i).zeit + " Grenzwert für Ausreißer überschritten (" + Format(ablesungen.Item(i).scheibe - durchschnittScheibe, "0.000") + " mGal)")
                        End If
                    Next
                    For i = ablesungen.Count - 1 To 0 Step -1
                        If Math.Abs(ablesungen.Item(i).scheibe - durchschnittScheibe) > upd2.Value Then
                            ablesungen.RemoveAt(i)
                        End If
                    Next
                End If
            End If

            If chk3.Checked Then
                If ablesungen.Count > 0 Then
                    Dim durchschnittZeit As Double = 0
                    Dim durchschnittScheibe As Double = 0
                    Dim zaehler As Double = 0
                    Dim nenner As Double = 0
                    Dim nennerm As Double = 0
                    For i = 0 To ablesungen.Count - 1
                        durchschnittZeit += ablesungen.Item(i).dblZeit
                        durchschnittScheibe += ablesungen.Item(i).scheibe
                    Next
                    durchschnittZeit /= ablesungen.Count
                    durchschnittScheibe /= ablesungen.Count

                    For i = 0 To ablesungen.Count - 1
                        ' Least-squares fit of scheibe against time: drift is the sum of time
                        ' deviation times value deviation, divided by the sum of squared time
                        ' deviations.
                        zaehler += (ablesungen.Item(i).dblZeit - durchschnittZeit) * (ablesungen.Item(i).scheibe - durchschnittScheibe)
                        nenner += (ablesungen.Item(i).dblZeit - durchschnittZeit) * (ablesungen.Item(i).dblZeit - durchschnittZeit)
                        nennerm += (ablesungen.Item(i).scheibe - durchschnittScheibe) * (ablesungen.Item(i).scheibe - durchschnittScheibe)
                    Next

                    ' dblZeit is in hours, so drift is mGal per hour. If all times are equal, this is
                    ' 0/0 = NaN, the comparison below is False and nothing is dropped.
                    Dim drift As Double = zaehler / nenner
                    Dim achsenabschnitt As Double = durchschnittScheibe - drift * durchschnittZeit
                    ' Dividing by 12 gives mGal per 5 minutes, e.g. drift = 0.06 mGal/h gives 0.005.
                    If Math.Abs(drift / 12) > upd3.Value Then
                        ' When drift exceeds the limit, only the last reading survives; it is
                        ' copied field by field before the list is cleared, and the log line
                        ' carries its time.
                        protokoll.Add(messung.pkz + " / " + ablesungen.Item(ablesungen.Count - 1).zeit + " Grenzwert für Drift überschritten (" + Format(drift / 12, "0.000") + " mGal/5Min.)")
                        Dim ablesung As New TAblesung
                        ablesung.scheibe = ablesungen.Item(ablesungen.Count - 1).scheibe
                        ablesung.sd = ablesungen.Item(ablesungen.Count - 1).sd
                        ablesung.zeit = ablesungen.Item(ablesungen.Count - 1).zeit
                        ablesung.dblZeit = ablesungen.Item(ablesungen.Count - 1).dblZeit
                        ablesungen.Clear()
                        ablesungen.Add(ablesung)
                    End If

                End If
            End If
        End If

        If ablesungen.Count > 0 Then
            Dim gewichtSumme As Double = 0
            Dim gewichteteSumme As Double = 0
            Dim durchschnittZeit As Double = 0
            Dim sdWert As String = ""
            ' Each reading is weighted by 1/sd; for example, 10.000 with sd 0.01 and 10.003 with
            ' sd 0.02 give weights 100 and 50 and a mean of 1500.15/150 = 10.001.
            For i = 0 To ablesungen.Count - 1
                gewichtSumme += 1 / ablesungen.Item(i).sd
                gewichteteSumme += ablesungen.Item(i).scheibe / ablesungen.Item(i).sd
                durchschnittZeit += (ablesungen.Item(i).dblZeit)
            Next

            If chk4.Checked Then
                ' Count divided by the summed weights is the harmonic mean of the sd values; the
                ' example above gives 2/150 ≈ 0.013.
                sdWert = Format(1 / (gewichtSumme / ablesungen.Count), "0.000")
            Else
                sdWert = txtSdDefault.Text
            End If
            ' Format follows the current culture, which may use a comma, so this value is always
            ' written with a dot.
            sdWert = sdWert.Replace(",", ".")

            Dim scheibe As String = Format(gewichteteSumme / gewichtSumme, "0.000")
            durchschnittZeit /= ablesungen.Count
            Dim stunde As Integer = 0
            Dim minute As Integer = 0
            Dim sekunde As Integer = 0

            ' Splits the mean time in decimal hours into h:m:s, e.g. 14.3006 gives 14:18:02. It is
            ' rounded to whole seconds first, so the seconds stay within 0-59.
            sekunde = CInt(durchschnittZeit * 3600)
            ' Integer division and Mod split the total seconds; for example, 51482 s gives 14 h,
            ' 18 min and 2 s.
            stunde = sekunde \ 3600
            minute = (sekunde \ 60) Mod 60
            sekunde = sekunde Mod 60

            Dim zeit As String = Format(stunde, "00") + ":" + Format(minute, "00") + ":" + Format(sekunde, "00")
            messung.n += 1
            ' n counts stations across this run; luftdruck and dh come from the Note lines, and
            ' the last field is the first remaining reading truncated to an integer.
            zielZeilen.Add("[M],0,""Messung Nr." + CStr(messung.n) + """,1," + messung.pkz + ",,,," + messung.luftdruck + "," + messung.dh + ",,1," + sdWert + "," & Math.Truncate(ablesungen(0).scheibe))
            zielZeilen.Add("[A]," + zeit + "," + scheibe + ",0")
        End If

        ' Only the station fields are reset, while instrument, datum, beobachter and n persist for
        ' later stations.
        ablesungen.Clear()
        messung.pkz = ""
        messung.dh = ""
        messung.luftdruck = ""
        messung.mark = ""
    End Sub

    Private Sub chk4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk4.CheckedChanged
        ' The default text can be edited only while the deviation is not computed from the
        ' readings.
        txtSdDefault.Enabled = Not chk4.Checked
    End Sub

    Private Sub cmdBrowseProtokoll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseProtokoll.Click
        diaOpen.Title = "Protokolldatei auswählen"
        diaOpen.FileName = "*.txt"
        If diaOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The protocol path is set from the input path rather than from the dialog, or cleared
            ' when the input does not exist.
            If System.IO.File.Exists(txtCG5.Text) Then
                txtProtokoll.Text = txtCG5.Text.Substring(0, txtCG5.Text.Length - 3) + "pro.txt"
            Else
                txtProtokoll.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes key=value lines to a file named like the executable with its last three characters
    ''' replaced by "ini"; flags are written as True/False and numbers in the current culture's
    ''' format, which EingabenRead converts back.
    ''' </summary>
    Private Sub EingabenSave()
        Dim Dateiname As String = System.Windows.Forms.Application.ExecutablePath
        Dateiname = Dateiname.Substring(0, Dateiname.Length - 3) + "ini"
        With New StreamWriter(Dateiname)
            .WriteLine("[Einstellungen]")
            .WriteLine("Datei CG5=" + txtCG5.Text)
            .WriteLine("Datei MS=" + txtGalileo.Text)
            .WriteLine("Datei PRO=" + txtProtokoll.Text)
            .WriteLine("Option 1=" & chk1.Checked)
            .WriteLine("Option 1 Wert=" & upd1.Value)
            .WriteLine("Option 2=" & chk2.Checked)
            .WriteLine("Option 2 Wert=" & upd2.Value)
            .WriteLine("Option 3=" & chk3.Checked)
            .WriteLine("Option 3 Wert=" & upd3.Value)
            .WriteLine("Option 4=" & chk4.Checked)
            .WriteLine("Option 4 Wert=" + txtSdDefault.Text)
            .Flush()
            .Close()
        End With
    End Sub

    Private Sub EingabenRead()
        Dim Dateiname As String = System.Windows.Forms.Application.ExecutablePath
        Dateiname = Dateiname.Substring(0, Dateiname.Length - 3) + "ini"
        If Not System.IO.File.Exists(Dateiname) Then Exit Sub
        With New StreamReader(Dateiname)
            Dim Pruefzeichen = {"="c}
            Try

                ' The loop has no exit test: at end of file ReadLine returns Nothing, Split then
                ' throws, and the empty Catch ends reading; a value that cannot be converted ends
                ' it the same way, leaving later keys unread.
                Do
                    Dim hilfszeile As String = .ReadLine
                    ' Only the text between the first and second "=" is used as value, so a path
                    ' containing "=" is cut short.
                    Dim hilfszeilezerlegt As String() = hilfszeile.Split(Pruefzeichen)
                    If hilfszeilezerlegt(0) = "Datei CG5" Then
                        txtCG5.Text = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Datei MS" Then
                        txtGalileo.Text = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Datei PRO" Then
                        txtProtokoll.Text = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Option 1" Then
                        ' The text is converted implicitly, so the "True"/"False" and number text
                        ' written by EingabenSave are accepted.
                        chk1.Checked = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Option 1 Wert" Then
                        upd1.Value = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Option 2" Then
                        chk2.Checked = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Option 2 Wert" Then
                        upd2.Value = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Option 3" Then
                        chk3.Checked = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Option 3 Wert" Then
                        upd3.Value = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Option 4" Then
                        chk4.Checked = hilfszeilezerlegt(1)
                    End If
                    If hilfszeilezerlegt(0) = "Option 4 Wert" Then
                        txtSdDefault.Text = hilfszeilezerlegt(1)
                    End If
                Loop
            Catch ex As Exception

            End Try
            .Close()
        End With
    End Sub

    Private Sub txtProtokoll_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProtokoll.TextChanged
        ' Any edit to the protocol path is replaced by the path derived from the input file, so
        ' the protocol always sits beside the input.
        If System.IO.File.Exists(txtCG5.Text) Then
            txtProtokoll.Text = txtCG5.Text.Substring(0, txtCG5.Text.Length - 3) + "pro.txt"
        Else
            txtProtokoll.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' One reading: the value from columns 35 to 42, its standard deviation, the clock time as text
    ''' and the same time in decimal hours.
    ''' </summary>
    Structure TAblesung
        Dim scheibe As Double
        Dim sd As Double
        Dim zeit As String
        Dim dblZeit As Double
    End Structure

    ''' <summary>
    ''' Holds the run header fields used for the [F] and [G] records, the open station's pkz, dh,
    ''' luftdruck and mark, and the running record count n.
    ''' </summary>
    Structure TMessung
        Dim instrument As String
        Dim datum As String
        Dim beobachter As String
        Dim zeitdiff As String
        Dim n As Integer
        Dim pkz As String
        Dim luftdruck As String
        Dim dh As String
        Dim scheibe As String
        Dim zeit As String
        Dim mark As String
    End Structure
End Class
