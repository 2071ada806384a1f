' Loads the measurement, point and optional gravimeter files into the form's collections, then
' turns the loaded data into text protocols. DateienEinlesen must finish without messages before
' the other handlers act, because only then does it set datenSindEingeladen, which each button
' handler here checks first. While loading, it also drops points and gravimeter entries that no
' measurement uses. The protocol handlers build one ArrayList of lines, passing the page and line
' counters by reference through each Append routine so that pagination carries on across sections.
' WriteProtokoll then saves the list and opens it in the text program set in the options.
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Printing
Imports System
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an empty string when none of the reads added a message. Otherwise the text lists at
    ''' most ten messages per file, each group followed by that file's full message count. Only an
    ''' empty result locks the button and sets datenSindEingeladen.
    ''' </summary>
    Public Function DateienEinlesen() As String

        Dim strError As String = ""
        Dim bBehalten As Boolean
        Dim strDateiname As String
        Dim bFehler As Boolean
        Dim i As Integer

        strDateiname = Me.txtMessdatendatei.Text

        ' Cleared once here and not between files, so later reads add to the same collection and
        ' each file's messages are those added by its own read.
        colFehler.Clear()

        'die Messungen einlesen
        GravMessung.colFah.Clear()
        ' Success is judged here only by whether colFehler grew; bFehler is filled by Read but not
        ' examined afterwards.
        GravMessung.Read(strDateiname, 1, bFehler, colFehler)

        If colFehler.Count > 0 Then
            ' colFehler is indexed from 1 here. For example, 14 messages list items 1 to 10 and
            ' then the line "14 Fehler beim Lesen der Messdatendatei.".
            For i = 1 To colFehler.Count
                strError = strError & colFehler.Item(i) & vbNewLine
                ' At most 10 messages are listed per file. The count on the summary
                ' line is still the full number.
                If i = 10 Then Exit For
            Next i
            strError = strError & vbNewLine & colFehler.Count & " Fehler beim Lesen der Messdatendatei."
        End If

        ' Gerätedateiname
        Dim strGeräte As String
        strGeräte = Me.txtGeraetedatendatei.Text

        ' Punktdateiname
        Dim strPunktdatei As String
        strPunktdatei = Me.txtPunktdatendatei.Text

        ' Punktdatei lesen. Its messages are the entries after the first bisher ones.
        Me.GravPunkte.colGravPunkte.Clear()
        Dim bisher As Integer = colFehler.Count
        Me.GravPunkte.Read(strPunktdatei, 1, colFehler)

        If colFehler.Count > bisher Then
            ' The window is shifted by bisher. With 3 earlier messages and 20 in total, items 4 to
            ' 13 are listed and the summary reports 17.
            For i = bisher + 1 To colFehler.Count
                strError = strError & colFehler.Item(i) & vbNewLine
                If i = bisher + 10 Then Exit For
            Next i
            strError = strError & vbNewLine & (colFehler.Count - bisher) & " Fehler beim Lesen der Punktdatendatei."
        End If

        ' Gerätedateiinhalte lesen
        If FrmOptionen.optMitGeraetedatei.Checked = True Then
            Me.GravHT.colGravHT.Clear()
            bisher = colFehler.Count
            Me.GravHT.Read(strGeräte, 1, colFehler)
            If colFehler.Count > bisher Then
                For i = bisher + 1 To colFehler.Count
                    strError = strError & colFehler.Item(i) & vbNewLine
                    If i = bisher + 10 Then Exit For
                Next i
                strError = strError & vbNewLine & (colFehler.Count - bisher) & " Fehler beim Lesen der Gerätedatendatei."
            End If
        End If


        ' GravPunkte löschen, falls kein Messwert vorhanden ist
        For Each objPkt In Me.GravPunkte.colGravPunkte
            ' bBehalten becomes True when at least one measurement references this point. Only
            ' points left at False are removed, by their pkz key.
            bBehalten = False
            ' Every trip, device and measurement is walked for each point, so the cost grows with
            ' the number of points times the number of measurements.
            For Each objFah In Me.GravMessung.colFah
                For Each objGms In objFah.colGeräte
                    For Each objMes In objGms.colMessungen
                        If objMes.indexP = objPkt.pkz Then
                            bBehalten = True
                        End If
                    Next
                Next
            Next
            If bBehalten = False Then
                Me.GravPunkte.colGravPunkte.Remove(objPkt.pkz)
            End If
        Next objPkt

        ' GravGeräte löschen, falls kein Messwert zu der Messzeit vorhanden ist
        Dim strDatMes, strDatHtVon, strDatHtBis As String
        If FrmOptionen.optMitGeraetedatei.Checked = True Then
            ' A gravimeter entry is kept when some device in any trip has a bezeichnung equal to
            ' the entry's nummer, and that trip's date lies within the entry's von to bis range
            ' with both ends included.
            For Each objHT As Object In Me.GravHT.colGravHT
                bBehalten = False
                For Each objFah In Me.GravMessung.colFah
                    For Each objGms In objFah.colGeräte
                        If objGms.bezeichnung = objHT.nummer Then
                            ' Day-month-year text with the day in characters 0-1, the month in 3-4
                            ' and the year in 6-9 is rearranged into year, month and day digits.
                            ' Plain string comparison then follows calendar order. Each date must
                            ' be at least ten characters long, or Substring throws.
                            strDatMes = objFah.datum.Substring(6, 4) + objFah.datum.Substring(3, 2) + objFah.datum.Substring(0, 2)
                            strDatHtVon = objHT.von.Substring(6, 4) & objHT.von.Substring(3, 2) & objHT.von.Substring(0, 2)
                            strDatHtBis = objHT.bis.Substring(6, 4) & objHT.bis.Substring(3, 2) & objHT.bis.Substring(0, 2)
                            If strDatHtVon <= strDatMes And strDatMes <= strDatHtBis Then
                                bBehalten = True
                            End If
                        End If
                    Next
                Next
                If bBehalten = False Then
                    ' The key joins typ, nummer and von, so two entries for the same device with
                    ' different von values are removed separately.
                    Me.GravHT.colGravHT.Remove(objHT.typ & objHT.nummer & objHT.von) 'Schlüssel muss angeben werden!
                End If
            Next
        End If

        ' A message from any of the three files leaves the data marked as not loaded and the
        ' button active. The pruning above has already run in either case.
        If strError <> "" Then
            DateienEinlesenSignal()
        Else
            ' Den Button deaktivieren
            Me.cmdDateienEinlesen.Text = "Dateien sind eingeladen!"
            Me.cmdDateienEinlesen.BackColor = Color.LightGreen
            Me.cmdDateienEinlesen.Enabled = False
            datenSindEingeladen = True
        End If

        DateienEinlesen = strError

    End Function

    ''' <summary>
    ''' Serves both the toolbar button and the menu item. The overview map is prepared only when the
    ''' data is loaded and the file named in txtErgebnisdatei exists.
    ''' </summary>
    Private Sub Rechennetzbild_Click(sender As Object, e As EventArgs) Handles Rechennetzbild.Click, RechennetzbildToolStripMenuItem.Click
        If datenSindEingeladen Then
            If File.Exists(Me.txtErgebnisdatei.Text) = False Then
                MsgBox("Das Rechennetzbild ist nicht darstellbar. Die Datei." & vbLf & Me.txtErgebnisdatei.Text & vbLf & "fehlt.", MsgBoxStyle.Information)
                Exit Sub
            End If
            PrepareUebersichtskarte("Rechennetzbild")
        Else
            MessageBox.Show("Dateien mussen eingeladen werden!")
        End If

    End Sub

    ''' <summary>
    ''' Adds one section per measurement trip, each opened by DruckKopf and a block with the trip
    ''' title, its date and its time correction. In that block zeitbezug is shown as whole hours and
    ''' zeitoffset to two decimals.
    ''' </summary>
    Private Sub AppendProtokollMessdaten(ByRef datei As ArrayList, ByRef nSeite As Integer, ByRef nZeile As Integer, ByRef mZeile As Integer)

        Dim ausdatum As String
        ausdatum = Format(Date.Now, "dd.MM.yyyy HH:mm:ss")

        ' Messfahrten ------------------
        Dim nMessung As Integer = 0, nAblesung As Integer = 0

        For Each objFah In Me.GravMessung.colFah

            ' Titel der Datei
            DruckKopf(datei, ausdatum, nZeile, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, " ", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "Messfahrt Titel:", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "  " & objFah.bezeichnung, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "Datum:", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "  " & objFah.datum, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "Zeitkorrektur:", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "  " & Format(objFah.zeitbezug, "0") & " Stunden " & Format(objFah.zeitoffset, "0.00") & " Stunden Versatz", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, UNTERTRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

            For Each objGms In objFah.colGeräte

                ' Measurements are numbered from 1 within each device, so the numbering restarts
                ' for every device of every trip.
                nMessung = 0
                For Each objMes In objGms.colMessungen
                    nMessung = nMessung + 1
                    ' This call passes 5 where single-line calls pass 1, and the text holds five
                    ' lines joined by vbCrLf. Val reads numeric text with a dot as the decimal
                    ' separator whatever the culture, and gives 0 for text that does not start
                    ' with a number.
                    DruckZeile(datei, ausdatum, "  " & nMessung.ToString & ".Messung" & vbCrLf & _
                        "Punktkennzeichen, Status    : " & objMes.indexP.PadLeft(6) & ", " & objMes.status & vbCrLf & _
                        "Gravimeter                  : " & objGms.typ & ", " & objGms.bezeichnung & vbCrLf & _
                        "Meteorologie (Temp, Druck)  : " & Format(Val(objMes.lufttemperatur), "0.0").PadLeft(4) & " °Celsius, " & Format(Val(objMes.luftdruck), "0.0").PadLeft(6) & " hPa" & vbCrLf & _
                        "Gravimeter über Vermarkung  : " & Format(Val(objMes.hoehe), "0.000").PadLeft(6) & " m", _
                        nZeile, mZeile, 5, nSeite, UNTERTRENNZEILE, TRENNZEILE)
                    For Each objAbl In objMes.colAblesungen
                        nAblesung = nAblesung + 1
                        DruckZeile(datei, ausdatum, nAblesung.ToString.PadLeft(2) & ".Ablesung                 : " & _
                                   objAbl.UhrzeitHMS.PadLeft(8) & _
                                   Format(Val(objAbl.Zaehlwerk), "0").PadLeft(6) & _
                                   Format(Val(objAbl.Zaehlscheibe), "0").PadLeft(6) & _
                                   Format(Val(objAbl.Feedback), "0.000").PadLeft(6), nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
                    Next

                    DruckZeile(datei, ausdatum, UNTERTRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
                    ' Reset after each measurement so that readings count from 1 within every
                    ' measurement. The first measurement starts from the initial 0.
                    nAblesung = 0
                Next objMes
            Next objGms

        Next objFah

    End Sub

    ''' <summary>
    ''' The point table is added only when at least one point is left after loading. With none,
    ''' nothing is appended, not even DruckKopf.
    ''' </summary>
    Private Sub AppendProtokollPunktdaten(ByRef datei As ArrayList, ByRef nSeite As Integer, ByRef nZeile As Integer, ByRef mZeile As Integer)

        Dim ausdatum As String
        ausdatum = Format(Date.Now, "dd.MM.yyyy HH:mm:ss")

        ' Punktdaten ------------------

        Dim zeilezaehler As Integer = 0
        Dim Schwere As String = " "
        Dim Gradiente As String = " "

        If GravPunkte.colGravPunkte.Count > 0 Then
            DruckKopf(datei, ausdatum, nZeile, nSeite, UNTERTRENNZEILE, TRENNZEILE)

            For Each objPkt In GravPunkte.colGravPunkte

                ' The headings repeat every txtZeilenBlatt points, counted from zero. With a
                ' setting of 50 they appear before points 1, 51, 101 and so on. This counts table
                ' rows only, not the nZeile counter.
                If (zeilezaehler Mod CDbl(FrmOptionen.txtZeilenBlatt.Text)) = 0 Then
                    DruckZeile(datei, ausdatum, " ", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

                    ' Überschrift der Liste
                    DruckZeile(datei, ausdatum, _
                               "                Geogr.        Geogr.                                   Schwere-                               Höhendiff.", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
                    DruckZeile(datei, ausdatum, _
                               "       PKZ      Breite        Länge          Höhe       Schwerewert    gradient                               Festlegung", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
                    DruckZeile(datei, ausdatum, _
                               "                [Grad]        [Grad]         [m]           [mGal]      [mGal/m]     PST   LST   HST   SST     - Boden[m]", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
                    DruckZeile(datei, ausdatum, _
                               TRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
                End If
                ' A zero gravity value prints as a blank field of 15 spaces, the same width as a
                ' value, so the later columns stay aligned.
                If objPkt.schwere = 0 Then
                    Schwere = "               "
                Else
                    Schwere = Format(Val(objPkt.schwere), "0.0000").PadLeft(15)
                End If
                ' A zero gradient prints as a blank field of 10 spaces, the same width as a value.
                If objPkt.gradiente = 0 Then
                    Gradiente = "          "
                Else
                    Gradiente = Format(Val(objPkt.gradiente), "0.0000").PadLeft(10)
                End If
                ' Fixed widths keep rows under the headings: PKZ 10, latitude and longitude 12
                ' with eight decimals, and height 10 with three decimals. Gravity 15 and gradient
                ' 10 follow, then the four status codes, then dh 12 with three decimals.
                DruckZeile(datei, ausdatum, _
                           objPkt.pkz.PadLeft(10) & "  " & _
                           Format(Val(objPkt.breite), "0.00000000").PadLeft(12) & "  " & _
                           Format(Val(objPkt.laenge), "0.00000000").PadLeft(12) & "  " & _
                           Format(Val(objPkt.hoehe), "0.000").PadLeft(10) & "  " & _
                           Schwere.PadLeft(15) & "  " & _
                           Gradiente.PadLeft(10) & "       " & _
                           objPkt.pst.PadLeft(1) & "   " & _
                           objPkt.lst.PadLeft(3) & "   " & _
                           objPkt.hst.PadLeft(3) & "   " & _
                           objPkt.sst.PadLeft(3) & "   " & _
                           Format(Val(objPkt.dh), "0.000").PadLeft(12), _
                           nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
                zeilezaehler += 1
            Next objPkt
            DruckZeile(datei, ausdatum, _
                       TRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

            ' A legend for the column abbreviations closes the table once, after the last point.
            DruckZeile(datei, ausdatum, _
                       "Abkürzungen:", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, _
                       "PKZ = Punktkennzeichen", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

            DruckZeile(datei, ausdatum, _
                       "PST = Punktstatus", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, _
                       "LST = Lagestatus", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, _
                       "HST = Höhenstatus", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, _
                       "SST = Schwerestatus", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

            DruckZeile(datei, ausdatum, UNTERTRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

        End If

    End Sub

    ''' <summary>
    ''' Adds one section per gravimeter entry, each opened by DruckKopf. With no entries only the
    ''' closing separator line is added.
    ''' </summary>
    Private Sub AppendProtokollGravimeterdaten(ByRef datei As ArrayList, ByRef nSeite As Integer, ByRef nZeile As Integer, ByRef mZeile As Integer)
        Dim ausdatum As String
        ausdatum = Format(Date.Now, "dd.MM.yyyy HH:mm:ss")

        Dim GravObj As New clsGravHT
        Dim zeilenummer As Integer
        Dim htzaehler As Integer

        ' Entries are fetched by 1-based index in collection order.
        For zeilenummer = 1 To Me.GravHT.colGravHT.Count

            ' Eichdaten ------------------
            GravObj = Me.GravHT.colGravHT.Item(zeilenummer)


            ' Titel der Datei
            DruckKopf(datei, ausdatum, nZeile, nSeite, UNTERTRENNZEILE, TRENNZEILE)

            DruckZeile(datei, ausdatum, "Gravimetertyp:", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "  " & GravObj.typ, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "Gravimeterbezeichnung:", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "  " & GravObj.nummer, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "Gültigkeitszeitraum:", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "  " & GravObj.von & " bis " & GravObj.bis, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "Maßstabsfaktor(en) em:Feedbacksyst", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            ' mf and dh are printed as stored, without number formatting, unlike the measurement
            ' and point values.
            DruckZeile(datei, ausdatum, GravObj.mf, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "", nZeile, mZeile, 0, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "Maßstabsfaktor(en) der Messspindel:", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "", nZeile, mZeile, 0, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "Bezugshöhe über Vermarkung:", nZeile, mZeile, 0, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, GravObj.dh, nZeile, mZeile, 0, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, TRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

            DruckZeile(datei, ausdatum, "Eichtabelle (Herstellerangaben)", nZeile, mZeile, 0, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "   Zählwert  Wert (mGal)   Intervalfaktor", nZeile, mZeile, 0, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, TRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

            ' Calibration table rows in ht are printed one per line, indexed from 0, exactly as
            ' stored. An empty table prints "Nicht angegeben" instead.
            If GravObj.ht.Count > 0 Then
                For htzaehler = 0 To GravObj.ht.Count - 1
                    DruckZeile(datei, ausdatum, GravObj.ht.Item(htzaehler), nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
                Next
            Else
                DruckZeile(datei, ausdatum, "Nicht angegeben", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            End If
            DruckZeile(datei, ausdatum, TRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "Koeffizienten des periodische Fehlers (Eichergebnis)", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "                            Phase cos    Phase sin", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, "    Periode    Amplitude     Hannover    Darmstadt", nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)
            DruckZeile(datei, ausdatum, TRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

        Next

        DruckZeile(datei, ausdatum, UNTERTRENNZEILE, nZeile, mZeile, 1, nSeite, UNTERTRENNZEILE, TRENNZEILE)

    End Sub

    ''' <summary>
    ''' Writes every collected line to the path in txtErgebnisdatei, replacing any existing file
    ''' there, then starts the text program named in the options on that file.
    ''' </summary>
    Private Sub WriteProtokoll(ByRef datei As ArrayList)

        Dim strDateiname As String
        Dim i As Integer

        ' The Using block closes the writer before the program is started, so the file is complete
        ' when it is opened.
        Using sw As New StreamWriter(Me.txtErgebnisdatei.Text)
            For i = 0 To datei.Count - 1
                sw.WriteLine(datei.Item(i))
            Next i
        End Using

        ' The path is wrapped in double quotes so that a path containing spaces reaches the
        ' program as a single argument.
        strDateiname = """" & Me.txtErgebnisdatei.Text & """"

        System.Diagnostics.Process.Start(FrmOptionen.txtExeTextdateien.Text, strDateiname)

    End Sub

    ''' <summary>
    ''' Builds the protocol of measurements and points, without the gravimeter section, and writes
    ''' and opens it. Page and line counters start at 0, and mZeile is the lines-per-sheet setting.
    ''' CType throws if that setting is not a whole number.
    ''' </summary>
    Private Sub Dateninhalt_Click(sender As Object, e As EventArgs) Handles Dateninhalt.Click

        Dim nSeite As Integer = 0, nZeile As Integer = 0, mZeile As Integer = CType(FrmOptionen.txtZeilenBlatt.Text, Integer)
        Dim datei As New ArrayList

        If datenSindEingeladen Then
            AppendProtokollMessdaten(datei, nSeite, nZeile, mZeile)
            AppendProtokollPunktdaten(datei, nSeite, nZeile, mZeile)
            WriteProtokoll(datei)
        Else
            MessageBox.Show("Dateien mussen eingeladen werden!")
        End If

    End Sub

    ''' <summary>
    ''' Builds the full protocol, gravimeter data included, and passes it to hDatentest. A result of
    ''' 0 reports no findings and writes nothing. Any other result shows a notice and then writes
    ''' and opens the protocol.
    ''' </summary>
    Private Sub Datentest_Click(sender As Object, e As EventArgs) Handles Datentest.Click, DatentestToolStripMenuItem.Click

        Dim nSeite As Integer = 0, nZeile As Integer = 0, mZeile As Integer = CType(FrmOptionen.txtZeilenBlatt.Text, Integer)
        Dim datei As New ArrayList

        If datenSindEingeladen Then
            AppendProtokollMessdaten(datei, nSeite, nZeile, mZeile)
            AppendProtokollPunktdaten(datei, nSeite, nZeile, mZeile)
            AppendProtokollGravimeterdaten(datei, nSeite, nZeile, mZeile)

            If hDatentest(datei) = 0 Then
                MessageBox.Show("Datentest durchgeführt" & vbNewLine & "Keine Fehler oder Warnungen")
            Else
                MessageBox.Show("Datentest durchgeführt" & vbNewLine & "Es liegt mindestens ein Fehler oder eine Warnung vor")
                WriteProtokoll(datei)
            End If
        Else
            MessageBox.Show("Dateien mussen eingeladen werden!")
        End If

    End Sub

    Private Sub ToolStripButton12_Click(sender As Object, e As EventArgs) Handles ToolStripButton12.Click

    End Sub

    ''' <summary>
    ''' An edit to any of the three file paths leads to the same DateienEinlesenSignal call that a
    ''' read with messages makes.
    ''' </summary>
    Private Sub EinlesenTextChanged(sender As Object, e As EventArgs) Handles txtMessdatendatei.TextChanged, txtPunktdatendatei.TextChanged, txtGeraetedatendatei.TextChanged
        DateienEinlesenSignal()
    End Sub

End Class
