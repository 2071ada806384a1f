Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Menu"
#Region "Auswertung"


    ''' <summary>
    ''' Runs the whole evaluation. In order: file checks, report header, point statistics,
    ''' corrections per run, selection of usable devices, first (drift) adjustment, polynomial
    ''' files, second adjustment with result tables, then the optional Nachweis and GIS files, the
    ''' report file and the viewer. It returns early on a user cancel, on an LCR instrument without
    ''' a device file, or on a failed correction.
    ''' </summary>
    Private Sub AuswertungToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AuswertungToolStripMenuItem.Click, ToolStripButton10.Click
        ' Taken once, so every page header of the report carries the same time.
        Dim Uhrzeit As String = Format(Now, "dd.MM.yyyy HH:mm:ss")
        ' Seitennummer and Zeilen carry the page bookkeeping through every DruckKopf and DruckZeile
        ' call. New report lines must pass the same variables.
        Dim Seitennummer As Integer = 0
        ' Only the addZeile argument of DruckZeile raises this counter, and DruckKopf sets it to 6
        ' on every new page. A report line passed with 0 is therefore not counted at all, so the
        ' value is a reservation count, not a true line count.
        Dim Zeilen As Integer = 0
        ' Lines per sheet come from the options text and are converted implicitly. Non-numeric
        ' text throws before any file is checked.
        Dim NBlatt As Integer = FrmOptionen.txtZeilenBlatt.Text
        ' Also reused as the loop counter for the error list and for every file write.
        Dim iFehler As Integer = 0
        ' Scratch value: it holds day numbers in the point statistics and the mean error in the
        ' result table.
        Dim dZwischenwert As Double = 0
        ' tStr is one shared line buffer for the option flags, every table row, the Nachweis
        ' records and the GIS lines. Each block assigns it fresh before appending, so no text
        ' carries over from one block to the next.
        Dim tStr As String = ""
        ' This default is overwritten from the options before its first use in a computation.
        Dim dfreiluftg As Double = -0.3087
        ' Replaced below by the tide option that is checked.
        Dim Gezeitentyp As String = "ETERNAEXE"


        ' Every step below reads GravMessung, GravPunkte and GravHT as they were loaded and
        ' changes them in place. The flag only tells whether a load has happened, not whether the
        ' data is still unchanged from an earlier evaluation.
        If datenSindEingeladen Then
            ' The status label names the stage now running. After an early Return it keeps the
            ' text of the stage that stopped, except on a user cancel or a failed correction,
            ' which set their own text.
            staLabel1.Text = "Dateinamen werden überprüft..."

            ' Both overwrite questions come before the polynomial file is deleted, so answering No
            ' leaves every file as it was.
            If File.Exists(txtErgebnisdatei.Text) = True Then
                ' Only an explicit No stops the run. At that point no file has been touched and
                ' arrProtokoll has not yet been cleared.
                If MsgBox("Die Ergebnisdatei existiert bereits." &
                          vbLf &
                          "Soll die Datei überschreiben werden?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Auswertung") = MsgBoxResult.No Then
                    staLabel1.Text = "Abbruch durch Benutzer."
                    Return
                End If
            End If
            ' The question is asked only when the Nachweis output is requested. An existing
            ' Nachweis file is otherwise left alone, because the Nachweis block further down is
            ' skipped as well.
            If chkNachweisdatei.Checked And File.Exists(txtNachweisdatei.Text) = True Then
                If MsgBox("Die Datei zum Fortführen des Nachweis existiert bereits." &
                          vbLf &
                          "Soll die Datei überschreiben werden?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Auswertung") = MsgBoxResult.No Then
                    staLabel1.Text = "Abbruch durch Benutzer."
                    Return
                End If
            End If

            'Polynomdatei löschen
            If File.Exists(Polynomdatei) = True Then File.Delete(Polynomdatei)

            ' From here on, the option texts on FrmOptionen are converted to numbers. The
            ' correction call further down converts the same texts again on its own.
            staLabel1.Text = "Lesen der Eingabedateien..."
            ' CDbl follows the current culture. A non-numeric option text throws here, before the
            ' report is started.
            dfreiluftg = CDbl(FrmOptionen.txtFreiluftgradiente.Text)
            ' Converting here makes a non-numeric pressure factor fail before the report is
            ' started. This happens after the polynomial file has already been deleted.
            Dim dLuftdruckfaktor As Double = CDbl(FrmOptionen.txtLuftdruckfaktor.Text)
            ' The gravimeter factor is checked the same way. The report lines below print the
            ' option text as typed, not this parsed value.
            Dim dGravimeterfaktor As Double = CDbl(FrmOptionen.txtGravimeterfaktor.Text)
            ' Later checks win: if several options were checked, ETERNA takes precedence. If none
            ' is checked, the default "ETERNAEXE" stays.
            If FrmOptionen.optGezeitenDll.Checked Then
                ' The tide type is passed unchanged as a string to each run's Korrektur call.
                ' Which program computes the tides is decided there.
                Gezeitentyp = "DLL"
            End If

            ' The checks run in sequence without Else, so the last checked option decides the
            ' value.
            If FrmOptionen.optGezeitenEtgtab.Checked Then
                Gezeitentyp = "ETGTABEXE"
            End If

            If FrmOptionen.optGezeitenETERNA.Checked Then
                Gezeitentyp = "ETERNAEXE"
            End If

            ' This is checked before any report line is built. An LCR instrument without a device
            ' file ends the evaluation with no output file written, but the polynomial file has
            ' already been deleted.
            For Each objFah As clsGravFahrt In GravMessung.colFah
                For Each objGms As clsGravGerät In objFah.colGeräte
                    ' The option is form-wide, so only the device type varies between iterations.
                    ' With the device-file option selected, no device triggers this stop.
                    If objGms.typ = "LCR" And FrmOptionen.optOhneGeraetedatei.Checked Then
                        ' The message box is modal. The evaluation ends only after the user closes
                        ' it.
                        MessageBox.Show("Die Auswertung von La Costa Romberg Gravimeter benötigt eine Gerätedatei.")
                        ' Because arrProtokoll is cleared only after this loop, it still holds the
                        ' previous evaluation's lines when this exit is taken.
                        Exit Sub
                    End If
                Next
            Next

            'Protokoll einrichten------------------------------------------------

            arrProtokoll.Clear()

            ' This first call raises Seitennummer from 0 to 1, so no form feed is written, and it
            ' sets Zeilen to 6. UNTERTRENNZEILE arrives as linie1 and TRENNZEILE as linie2, and
            ' DruckKopf frames its header with linie2 only.
            DruckKopf(arrProtokoll,
                      Uhrzeit,
                      Zeilen,
                      Seitennummer,
                      UNTERTRENNZEILE,
                      TRENNZEILE)

            ' Each header line passes 1. Zeilen is raised first, and a break follows when the
            ' raised value plus 1 exceeds NBlatt. With NBlatt 10, Zeilen runs 7, 8, 9, and the
            ' line that makes it 10 starts a new page because 10 + 1 > 10. The counter then stands
            ' at 6 again.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Messdatendatei:",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' File names are indented by two blanks under their labels. The same pattern holds for
            ' every file entry in this header.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  " & txtMessdatendatei.Text,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            ' The point file name is printed as it stands in the text box, even if the file was
            ' read from a different path earlier.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Punktdatendatei:",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  " & txtPunktdatendatei.Text,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' The device file label is always printed, even when the options select evaluation
            ' without a device file.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Gerätedatendatei:",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  " & txtGeraetedatendatei.Text,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Ergebnisdatei:",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  " & txtErgebnisdatei.Text,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            ' The label line is always written. Only the line below it depends on
            ' chkNachweisdatei.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Datei für die Fortführung des Nachweis:",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            ' This mirrors the later Nachweis block: the name is printed exactly when that file
            ' will be written.
            If (chkNachweisdatei.Checked = True) Then

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "  " & txtNachweisdatei.Text,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
            Else
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "  nicht erstellt",
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
            End If

            ' Both GIS file names are listed together because both files are written or skipped
            ' together.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Grafikdateien (Q-Gis):",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            If (chkGrafikdatei.Checked = True) Then

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "  " & txtGrafikdatei1.Text,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "  " & txtGrafikdatei2.Text,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
            Else
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "  nicht erstellt",
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
            End If

            ' Separator lines count like text lines (addZeile 1), so they can trigger a page break
            ' of their own.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       UNTERTRENNZEILE,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            ' The three parameter lines show the option texts exactly as typed, including their
            ' decimal separators, not the converted numbers.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Parametereinstellungen für die Auswertung:",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' The unit labels are fixed text, so the report assumes the option values are entered
            ' in those units.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  Faktor für den Einfluss des Luftdruck..: " & FrmOptionen.txtLuftdruckfaktor.Text & " µGal/hPa",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  Gravimeterfaktor.......................: " & FrmOptionen.txtGravimeterfaktor.Text,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' The same free-air gradient also fills in missing point gravities and gradients in
            ' the point statistics below.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  Freiluftgradiente......................: " & FrmOptionen.txtFreiluftgradiente.Text & " mGal/m",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       UNTERTRENNZEILE,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' One block of four lines follows for each device record in GravHT, in collection
            ' order.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Korrekturen:",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' GravHT entries are late bound as Object. typ, nummer, von, bis, dh and mg are
            ' resolved only at run time.
            For Each objHT As Object In GravHT.colGravHT
                ' The first line of each record passes 5 and the three after it pass 0. Zeilen
                ' therefore rises by 5 per record, and the break test is Zeilen + 5 > NBlatt after
                ' raising. With Zeilen 40 and NBlatt 50, the raise gives 45, and 45 + 5 = 50 does
                ' not break. The four lines stay together on the page.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "  Gravimeterdaten für....................: " & objHT.typ & "/" & objHT.nummer,
                           Zeilen,
                           NBlatt,
                           5,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' von and bis are printed as stored. The point statistics parse the same fields
                ' with CDate to test the run date against them.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "    Gültigkeitszeitraum..................: " & objHT.von & " bis " & objHT.bis,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' dh is the value subtracted from each measured height when the point statistics
                ' compute hMessung.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "    Höhenbezugspunkt.....................: " & objHT.dh & " m",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' mg is only printed here. This method does not use it in any computation.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "    Gravimetermassstab...................: " & objHT.mg,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
            Next
            ' tStr is reused as a Ja/Nein flag for each option line, and each line sets it first.
            If chkKorrHoehe.Checked = True Then
                tStr = "Ja"
            Else
                tStr = "Nein"
            End If
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  Höhenreduktion.........................: " & tStr,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            If chkKorrLuftdruck.Checked = True Then
                tStr = "Ja"
            Else
                tStr = "Nein"
            End If
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  Druckreduktion.........................: " & tStr,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            If chkKorrGezeiten.Checked = True Then
                tStr = "Ja"
            Else
                tStr = "Nein"
            End If
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  Gezeitenreduktion......................: " & tStr,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       UNTERTRENNZEILE,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Ausgleichungseinstellungen:",
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' This line reflects chkKorrDrift. The same checkbox decides erg(ERG_ARTDRIFT) for the
            ' first adjustment.
            If chkKorrDrift.Checked = True Then
                tStr = "Ja"
            Else
                tStr = "Nein"
            End If
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  Driftkorrektur/Niveaukorrektur.........: " & tStr,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' This checkbox switches on the scale unknown, but only for the second adjustment.
            If chkKorrMassstab.Checked = True Then
                tStr = "Ja"
            Else
                tStr = "Nein"
            End If
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "  Maßstabskorrektur......................: " & tStr,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' The two radio buttons are tested independently. With neither checked, no
            ' adjustment-type line is printed.
            If (optAusgleichungFest.Checked = True) Then DruckZeile(arrProtokoll,
                                                                    Uhrzeit,
                                                                    "  Art der Ausgleichung...................: Zwangsausgleichung",
                                                                    Zeilen,
                                                                    NBlatt,
                                                                    1,
                                                                    Seitennummer,
                                                                    UNTERTRENNZEILE,
                                                                    TRENNZEILE)
            If (optAusgleichungFrei.Checked = True) Then DruckZeile(arrProtokoll,
                                                                    Uhrzeit,
                                                                    "  Art der Ausgleichung...................: Freie Ausgleichung",
                                                                    Zeilen,
                                                                    NBlatt,
                                                                    1,
                                                                    Seitennummer,
                                                                    UNTERTRENNZEILE,
                                                                    TRENNZEILE)

            ' A full TRENNZEILE closes the parameter section before the point data block starts.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       TRENNZEILE,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            ' The point data block is written before the point statistics below change schwere,
            ' gradiente and the per-point counters. It therefore shows the values as loaded.
            AppendProtokollPunktdaten(arrProtokoll,
                                      Seitennummer,
                                      Zeilen,
                                      NBlatt)

            ' Exactly one of the two statistics branches runs when one device option is checked.
            ' If neither were checked, nMessungen, dMessung and hMessung would keep earlier
            ' values, and the point removal further down would act on those.
            If FrmOptionen.optMitGeraetedatei.Checked = True Then

                ' Mittlere Beobachtungszeit und Anzahl der Beobachtungen
                ' ermitteln und in colPkt(I) zwischenspeichern
                For Each objPkt In GravPunkte.colGravPunkte
                    ' These locals have initializers, so they are reset for each point on every
                    ' pass through the loop, not only on the first.
                    Dim n As Integer = 0
                    Dim dt As Double = 0
                    Dim dAnzahl As Integer = 0
                    Dim dMesshoehe As Double = 0

                    ' A gravity of 0 is treated as missing and approximated from height as 981000
                    ' + hoehe * gradient. Example: 250 m with -0.3087 gives 981000 - 77.175 =
                    ' 980922.825.
                    If objPkt.schwere = 0 Then
                        objPkt.schwere = 981000 + objPkt.hoehe * dfreiluftg
                    End If

                    ' A gradient of exactly 0 counts as missing and is replaced by the free-air
                    ' gradient from the options.
                    If objPkt.gradiente = 0 Then
                        objPkt.gradiente = dfreiluftg
                    End If

                    ' For every point the whole measurement tree is walked, so the cost grows with
                    ' points times measurements.
                    For Each objFah In GravMessung.colFah

                        For Each objGms In objFah.colGeräte

                            For Each objMes In objGms.colMessungen

                                ' indexP is compared with pkz as text. Points and measurements
                                ' must use identical identifiers, including any padding.
                                If (objMes.indexP = objPkt.pkz) Then

                                    ' This is the day count from the OLE Automation epoch, the
                                    ' same scale Date.FromOADate uses when the month is printed.
                                    ' dt ends up as the latest run date on which the point was
                                    ' observed. dZwischenwert is only scratch here.
                                    dZwischenwert = DateDiff(DateInterval.Day, CDate("30.12.1899"), CDate(objFah.datum))

                                    ' dt keeps the largest day number among the point's runs.
                                    ' Starting at 0, a point with no matching measurement keeps
                                    ' dMessung 0, but such a point has nMessungen 0 and is removed
                                    ' before any table prints it.
                                    If (dt < dZwischenwert) Then dt = dZwischenwert

                                    ' n counts measurements with status "1" and an active reading.
                                    ' dAnzahl and the height sum include every measurement of the
                                    ' point regardless of status.
                                    If (objMes.status = "1" And
                                        PruefenObMindestensEineAblesungEinerMessungAktivIst(objMes)) Then
                                        ' n later becomes nMessungen. The point removal and the
                                        ' table's single-measurement marker both depend on it.
                                        n = n + 1
                                    End If

                                    ' Only the first device record whose type and number match,
                                    ' and whose validity period includes the run date (both ends
                                    ' inclusive), is used. A measurement without such a record
                                    ' adds nothing to the mean height.
                                    For Each objHT As Object In GravHT.colGravHT

                                        ' VB And evaluates every operand, so von and bis are
                                        ' converted with CDate for each record, even when the type
                                        ' or number does not match. Every record's dates must
                                        ' therefore parse.
                                        If (objHT.typ = objGms.typ And
                                            objHT.nummer = objGms.bezeichnung And
                                            CDate(objFah.datum) >= CDate(objHT.von) And
                                            CDate(objFah.datum) <= CDate(objHT.bis)) Then

                                            ' dAnzahl counts only measurements matched to a
                                            ' record, so the mean below divides by those and not
                                            ' by all measurements of the point.
                                            dAnzahl = dAnzahl + 1
                                            ' Mean instrument height above the mark: measured
                                            ' height minus the record's dh. Example: heights 1.20
                                            ' and 1.30 with dh 0.05 give (1.15 + 1.25) / 2 = 1.20.
                                            ' Val accepts only a dot as decimal separator and
                                            ' stops at the first other character.
                                            dMesshoehe = dMesshoehe + Val(objMes.hoehe)
                                            ' dh is read late bound from the record and converted
                                            ' with Val, so a comma decimal in dh is cut off at the
                                            ' comma.
                                            dMesshoehe = dMesshoehe - Val(objHT.dh)

                                            ' With overlapping validity periods for the same
                                            ' device, the record that comes first in GravHT wins.
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                        Next

                    Next

                    ' Ausgleichung writes klaffung again for every point that gets an unknown. A
                    ' point that stays fixed keeps this 0.
                    objPkt.klaffung = 0

                    ' nMessungen decides whether the point survives the removal step further down.
                    objPkt.nMessungen = n
                    ' dMessung holds a day count that the tables turn back into month and year
                    ' with Date.FromOADate.
                    objPkt.dMessung = dt
                    ' With no contributing measurement, hMessung keeps the value the point already
                    ' had.
                    If dAnzahl > 0 Then objPkt.hMessung = dMesshoehe / dAnzahl

                Next
            End If

            ' Without a device file, the height reference is the gravimeter's hoehenbezug, and
            ' every measurement of the point counts with no validity check. Otherwise this loop
            ' matches the one above.
            If FrmOptionen.optOhneGeraetedatei.Checked = True Then

                ' Punktinformationen Ohne Geraetedatei ermitteln
                For Each objPkt In GravPunkte.colGravPunkte
                    ' Fresh counters for each point, as in the branch with the device file.
                    Dim n As Integer = 0
                    Dim dt As Double = 0
                    Dim dAnzahl As Integer = 0
                    Dim dMesshoehe As Double = 0

                    ' Missing gravity is filled in from height and gradient exactly as in the
                    ' other branch.
                    If objPkt.schwere = 0 Then
                        objPkt.schwere = 981000 + objPkt.hoehe * dfreiluftg
                    End If

                    If objPkt.gradiente = 0 Then
                        objPkt.gradiente = dfreiluftg
                    End If

                    For Each objFah In GravMessung.colFah

                        For Each objGms In objFah.colGeräte

                            For Each objMes In objGms.colMessungen

                                ' All runs and devices are searched. A point measured by several
                                ' devices gathers heights from all of them.
                                If (objMes.indexP = objPkt.pkz) Then

                                    ' The same day-count conversion as above, so dMessung means
                                    ' the same in both branches.
                                    dZwischenwert = DateDiff(DateInterval.Day, CDate("30.12.1899"), CDate(objFah.datum))

                                    If (dt < dZwischenwert) Then dt = dZwischenwert

                                    If (objMes.status = "1" And
                                        PruefenObMindestensEineAblesungEinerMessungAktivIst(objMes)) Then
                                        n = n + 1
                                    End If

                                    ' Here every measurement of the point counts for the height,
                                    ' with no device record to match. dAnzahl equals the number of
                                    ' measurements of the point.
                                    dAnzahl = dAnzahl + 1
                                    dMesshoehe = dMesshoehe + Val(objMes.hoehe)
                                    ' Example: heights 1.40 and 1.60 with hoehenbezug 0.10 and
                                    ' 0.20 give (1.30 + 1.40) / 2 = 1.35.
                                    dMesshoehe = dMesshoehe - Val(objGms.hoehenbezug)

                                End If
                            Next
                        Next

                    Next

                    objPkt.klaffung = 0

                    objPkt.nMessungen = n
                    objPkt.dMessung = dt
                    ' The mean is taken over every measurement of the point, active or not.
                    If dAnzahl > 0 Then objPkt.hMessung = dMesshoehe / dAnzahl

                Next
            End If

            'Korrekturen berechnen=================================================================================================================

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       TRENNZEILE,
                       Zeilen,
                       NBlatt,
                       1,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)


            ' The correction step changes the measurement values that both adjustments work on, so
            ' it has to run before them.
            staLabel1.Text = "Korrekturen werden berechnet..."

            ' Runs are corrected in collection order. Runs before a failing one are already
            ' corrected in memory when the evaluation stops.
            For Each objFah In GravMessung.colFah
                ' Corrections are applied run by run. The first run that returns non-zero stops
                ' the evaluation, and later runs stay uncorrected.
                If objFah.Korrektur(colFehler, objFah.bezeichnung, CDbl(FrmOptionen.txtFreiluftgradiente.Text), CDbl(FrmOptionen.txtLuftdruckfaktor.Text), CDbl(FrmOptionen.txtGravimeterfaktor.Text),
                chkKorrFeedback.Checked, chkKorrGezeiten.Checked, Gezeitentyp, chkKorrLuftdruck.Checked, chkKorrHoehe.Checked, GravMessung, GravPunkte, GravHT) <> 0 Then

                    ' colFehler is a VB Collection and is indexed from 1.
                    For iFehler = 1 To colFehler.Count
                        ' Each collected error message is printed as one report line with addZeile
                        ' 1. colFehler is not cleared here, so any messages already in it are
                        ' printed as well.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   colFehler.Item(iFehler),
                                   Zeilen,
                                   NBlatt,
                                   1,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                    Next
                    'Speichern einer teillösung, falls die Auswertung manuell fortgesetzt werden soll
                    Using writer = New StreamWriter(txtErgebnisdatei.Text)
                        ' The partial report overwrites the result file. The user either agreed to
                        ' that at the start or the file did not exist.
                        For iFehler = 0 To arrProtokoll.Count - 1
                            ' The lines are written one per WriteLine. A form feed entry from
                            ' DruckKopf becomes its own line in the file.
                            writer.WriteLine(arrProtokoll(iFehler))
                        Next
                    End Using


                    ' The status stays at Fehler; the viewer below shows the partial report with
                    ' the error lines at its end.
                    staLabel1.Text = "Fehler"

                    ' Chr(34) is the double quote character.
                    Dim arg As String = Chr(34) & txtErgebnisdatei.Text & Chr(34)

                    ' The file name is wrapped in quotes, so a path with spaces reaches the viewer
                    ' as one argument.
                    System.Diagnostics.Process.Start(FrmOptionen.txtExeTextdateien.Text, arg)

                    ' After this return no adjustment runs and no Nachweis or GIS file is written.
                    ' The polynomial file deleted at the start stays deleted.
                    Return

                End If
            Next

            ' Seitennummer is now above 1, so DruckKopf first writes a form feed. The correction
            ' tables therefore begin on a new page.
            DruckKopf(arrProtokoll,
                      Uhrzeit,
                      Zeilen,
                      Seitennummer,
                      UNTERTRENNZEILE,
                      TRENNZEILE)

            ' The correction table lists every measurement, whatever its status. The activity
            ' checks apply only to the counts and adjustments.
            For Each objFah In GravMessung.colFah
                For Each objGms In objFah.colGeräte
                    For Each objMes In objGms.colMessungen
                        ' The blank line that opens each measurement block passes 8 + nIndex as
                        ' its count argument, while the lines inside the block pass 0. Added lines
                        ' should keep that pattern.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   "",
                                   Zeilen,
                                   NBlatt,
                                   8 + objMes.nIndex,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)

                        ' Run, measurement and point identifiers are printed as stored. The line
                        ' is passed with 0, so it is not counted.
                        tStr = "Messfahrt: " & objFah.bezeichnung
                        tStr = tStr & ", " & objMes.bezeichnung
                        tStr = tStr & ", PKZ: " & objMes.indexP & ", Gravimeter: " & objGms.typ & "/" & objGms.bezeichnung
                        ' Val reads only up to the first character that is not part of a
                        ' dot-decimal number, so a comma-decimal temperature, pressure or height
                        ' prints cut at the comma.
                        tStr = tStr & ", Meteorologie: " & Format(Val(objMes.lufttemperatur), "0.0") & "/" & Format(Val(objMes.luftdruck), "0.0") & ", Höhe: " & Format(Val(objMes.hoehe), "0.000") & " m"

                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   tStr,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)

                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   UNTERTRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        ' Time reference label: 0 is UT, -1 is MEZ, -2 is MESZ. Any other
                        ' zeitbezug adds no label, and the header line is four characters shorter.
                        tStr = Space(16)
                        ' zeitbezug is compared numerically. The labels are padded to four
                        ' characters so the header columns line up.
                        If (objFah.zeitbezug = 0) Then tStr = tStr & "UT  "
                        If (objFah.zeitbezug = -1) Then tStr = tStr & "MEZ "
                        If (objFah.zeitbezug = -2) Then tStr = tStr & "MESZ"
                        ' The ruler text matches the reading columns built in the loop below. Any
                        ' change to the widths there has to be repeated here.
                        tStr = tStr & "  <--- Ablesung --->               <-- Korr. und Red. [mGal] --->                            g(korr)"
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   tStr,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        ' Column titles for the reading lines, printed once per measurement block.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   "  Datum         Zeit  Werk  ZSch              [mGal]       Gez.      Druck       Höhe                             [mGal]",
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)

                        ' Every reading of the measurement is printed, whether active or not.
                        For Each objAbl In objMes.colAblesungen

                            ' The run date is printed as stored, without padding. The columns stay
                            ' aligned only if every run date has the same length.
                            tStr = objFah.datum
                            ' The field widths 10, 6, 6, 8, 12, 11, 11, 11 and 35 add up so that
                            ' korrWert lands under the g(korr) title.
                            tStr = tStr & objAbl.UhrzeitHMS.PadLeft(10)
                            tStr = tStr & objAbl.Zaehlwerk.PadLeft(6)
                            tStr = tStr & objAbl.Zaehlscheibe.PadLeft(6)

                            ' A five-blank string padded to 8 gives eight blanks as a spacer
                            ' column.
                            tStr = tStr & "     ".PadLeft(8)
                            ' The feedback correction is printed under the [mGal] column that
                            ' follows the reading.
                            tStr = tStr & Format(objAbl.korrFeedb, "0.0000").PadLeft(12)
                            tStr = tStr & Format(objAbl.korrGez, "0.0000").PadLeft(11)
                            tStr = tStr & Format(objAbl.korrDruck, "0.0000").PadLeft(11)
                            tStr = tStr & Format(objAbl.korrHoehe, "0.0000").PadLeft(11)
                            ' korrWert is the corrected reading, which the legend below calls
                            ' g(Korr).
                            tStr = tStr & Format(objAbl.korrWert, "0.0000").PadLeft(35)

                            DruckZeile(arrProtokoll,
                                       Uhrzeit,
                                       tStr,
                                       Zeilen,
                                       NBlatt,
                                       0,
                                       Seitennummer,
                                       UNTERTRENNZEILE,
                                       TRENNZEILE)

                        Next
                        ' The separator closes the reading lines before the measurement's mean
                        ' line.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   UNTERTRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)

                        ' indexP starts the line without padding. A longer identifier therefore
                        ' shifts the mean value to the right.
                        tStr = objMes.indexP
                        ' The mean value is right-aligned at width 110 under the g(korr) column.
                        tStr = tStr & Format(objMes.wert, "0.0000").PadLeft(110)

                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   tStr,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        ' A full TRENNZEILE ends each measurement block.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   TRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                    Next

                Next
            Next

            ' Lines passed with 0 never start a new page. After any counted line Zeilen stays at
            ' or below NBlatt, so the break test with 0 cannot succeed. The legend can therefore
            ' run past the page length.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "",
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' The legend is written once after all correction blocks, not per page.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Abkürzungen:",
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Werk       = Zählwerkablesung",
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "ZSch       = Zählscheibenablesung",
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            ' The legend explains the feedback column, which the table header leaves without a
            ' title.
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Feedb      = Feedbackablesung",
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Gez.       = Gezeitenkorrektur",
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Druck      = Luftdruckreduktion",
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)
            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "Höhe       = Höhenreduktion",
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       "g(Korr)    = Korrigierter Messwert",
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            DruckZeile(arrProtokoll,
                       Uhrzeit,
                       UNTERTRENNZEILE,
                       Zeilen,
                       NBlatt,
                       0,
                       Seitennummer,
                       UNTERTRENNZEILE,
                       TRENNZEILE)

            ' Vorbesetzungen
            staLabel1.Text = "1. Ausgleichung (Driftberechnung)..."
            ' erg holds strings. Counters and switches stored here are used as numbers through
            ' implicit conversion: erg(ERG_UNBNIVEAU) + 1 turns "0" into 1 and stores it back as "1". In this
            ' method erg(ERG_ARTDRIFT) is only tested for being greater than 0. Unchecking drift sets it to
            ' 0.
            erg(ERG_TXTFEHLER) = "OK"            ' Fehlertext normal:ok
            ' The scale unknown stays off for the first adjustment whatever chkKorrMassstab says.
            erg(ERG_ARTMASSSTAB) = "0"
            erg(ERG_UNBMASSSTAB) = "0"
            ' Any value above 0 turns drift unknowns on in Ausgleichung. The unchecked drift
            ' option below replaces it with "0".
            erg(ERG_ARTDRIFT) = "2"
            ' This counter is rebuilt from zero in the device selection below, one polynomial
            ' degree per kept device.
            erg(ERG_UNBDRIFT) = "0"          ' Anzahl der Drift-Parameter
            ' This counter is rebuilt as well, by one per kept device. Ausgleichung reads it as
            ' the number of level unknowns.
            erg(ERG_UNBNIVEAU) = "0"

            ' Weights are set for every measurement, including inactive ones. The adjustments skip
            ' inactive measurements on their own.
            For Each objFah In GravMessung.colFah
                For Each objGms In objFah.colGeräte
                    For Each objMes In objGms.colMessungen
                        ' erg(ERG_MFFAKTOR) is the common factor for every weight. It is read again for the
                        ' mF column of the result table.
                        erg(ERG_MFFAKTOR) = txtmfvdA.Text
                        ' A mean error of zero or less is replaced by 1 before the weight is
                        ' formed, so the division below never divides by zero.
                        If objMes.mf <= 0 Then objMes.mf = 1
                        objMes.gewicht = Convert.ToDouble(objMes.mf.Replace(".", ",")) * erg(ERG_MFFAKTOR)
                        ' The weight is the inverse square of the scaled mean error. Example: mf
                        ' 0.02 with factor 1 gives 0.02, and 1 / 0.0004 = 2500.
                        objMes.gewicht = 1 / (objMes.gewicht * objMes.gewicht)
                        ' drift and verb start from zero for every evaluation, so values left from
                        ' an earlier run do not show in the first adjustment's table.
                        objMes.drift = 0
                        ' verb is printed in the first adjustment's table as V. Resetting it keeps
                        ' measurements that the adjustment skips at 0.
                        objMes.verb = 0
                    Next
                Next
            Next

            ' erg(ERG_ARTAUSGL) set here is overwritten before the first and again before the second
            ' Ausgleichung call. These assignments therefore do not decide the adjustment type of
            ' either call.
            If optAusgleichungFest.Checked = True Then
                erg(ERG_ARTAUSGL) = "1"               ' Zwangsausgleichung
            End If
            If optAusgleichungFrei.Checked = True Then

                erg(ERG_ARTAUSGL) = "0"               ' Freie Ausgleichung
            End If

            ' With drift off, Ausgleichung creates no drift unknowns, and the selection below adds
            ' no degrees to erg(ERG_UNBDRIFT).
            If chkKorrDrift.Checked = False Then
                erg(ERG_ARTDRIFT) = "0"          ' Driftkorrektur aus = kein Unbekannter
            End If


            'Selektierung der Fahrten und geräte die mindestens 2 auswertbare Messungen haben
            'Ziel: kein Fehler in der Ausgleichung

            Dim komplett As Boolean = False
            ' This counter is reset for each device before its measurements are scanned.
            Dim anzNichtgezaehlt As Integer = 0

            For Each objFah In GravMessung.colFah
                For Each objGms In objFah.colGeräte
                    ' These three device fields are rebuilt from scratch on every evaluation, so
                    ' values from an earlier run cannot leak in.
                    objGms.nMessungen = 0
                    ' anfZeit 0 marks "not yet set". Ausgleichung measures each measurement's time
                    ' from it in days.
                    objGms.anfZeit = 0
                    ' mPolynom stays 0 for a device that is removed below.
                    objGms.mPolynom = 0
                    anzNichtgezaehlt = 0
                    For Each objMessung As clsGravMessung In objGms.colMessungen
                        ' A measurement counts as active when status is anything but "0" and at
                        ' least one of its readings is active. The point statistics above test
                        ' status = "1" instead, so a third status value counts here but not there.
                        If objMessung.status <> "0" And PruefenObMindestensEineAblesungEinerMessungAktivIst(objMessung) = True Then
                            ' nMessungen counts only active measurements. The table after the
                            ' second adjustment uses it for its page reservation.
                            objGms.nMessungen += 1
                            ' anfZeit takes the time of the first active measurement in collection
                            ' order.
                            If objGms.anfZeit = 0 Then objGms.anfZeit = objMessung.zeit
                            ' A measurement whose point the device measures nowhere else adds
                            ' to anzNichtgezaehlt; the measurement itself is no match.
                            komplett = False
                            ' Every active measurement is compared with every measurement of the
                            ' same device, so the cost is quadratic in the device's measurement
                            ' count.
                            For Each comp As clsGravMessung In objGms.colMessungen
                                ' The partner may be any measurement of the device, active or not.
                                ' IsNot compares references, so a second measurement of the same
                                ' point is a match even when its values are identical.
                                If objMessung.indexP = comp.indexP And comp IsNot objMessung Then komplett = True
                            Next
                            ' Example: a device that measures points A, B, A and C adds 1 for B
                            ' and 1 for C, giving anzNichtgezaehlt 2.
                            If komplett = False Then anzNichtgezaehlt += 1
                        End If
                    Next
                    ' A device with fewer than two active measurements gets no degree and no level
                    ' unknown, and it is removed below.
                    If objGms.nMessungen >= 2 Then
                        ' The drift polynomial degree per device starts from the number of
                        ' measurements minus anzNichtgezaehlt. It is capped by the device's
                        ' polynom and by 3, with at least 1. Example: 6 measurements and polynom 2
                        ' give 2; 2 measurements of one point and polynom 4 give 2.
                        objGms.mPolynom = objGms.colMessungen.Count - anzNichtgezaehlt
                        ' polynom is the degree limit stored on the device.
                        If objGms.mPolynom > objGms.polynom Then objGms.mPolynom = objGms.polynom
                        If objGms.mPolynom > 3 Then objGms.mPolynom = 3
                        If objGms.mPolynom < 1 Then objGms.mPolynom = 1
                        ' One level (Niveau) unknown per device with at least two active
                        ' measurements. It is printed later as Anzahl der Niveauunbekannten.
                        erg(ERG_UNBNIVEAU) = erg(ERG_UNBNIVEAU) + 1
                        ' A kept device adds its degree to the drift unknown count only while
                        ' drift correction is on. Example: two devices of degree 2 and 3 give 5.
                        If erg(ERG_ARTDRIFT) > 0 Then
                            erg(ERG_UNBDRIFT) = erg(ERG_UNBDRIFT) + objGms.mPolynom
                        End If
                    End If
                Next
            Next
            'Löschen nicht rechenbarer geräte und ganzer fahrten
            For q As Integer = GravMessung.colFah.Count To 1 Step -1
                ' Runs and devices are walked backwards by their 1-based index so that Remove does
                ' not shift items still to be visited. Removal is by key bezeichnung, so both
                ' collections must be keyed by that value. A run whose devices were all removed is
                ' removed as well.
                objFah = GravMessung.colFah.Item(q)
                ' The index runs from Count down to 1, so removing item r leaves items 1 to r-1
                ' where they were.
                For r As Integer = objFah.colGeräte.Count To 1 Step -1
                    objGms = objFah.colGeräte.Item(r)
                    ' The device is removed by its bezeichnung key. If the collection uses other
                    ' keys, Remove does not find it.
                    If objGms.nMessungen < 2 Then objFah.colGeräte.Remove(objGms.bezeichnung)
                Next
                ' The run is removed by its bezeichnung key once no device is left.
                If objFah.colGeräte.Count < 1 Then GravMessung.colFah.Remove(objFah.bezeichnung)
            Next
            For Each objPkt In GravPunkte.colGravPunkte
                ' Points without any active measurement are dropped. They take part in no
                ' adjustment, table, Nachweis record or GIS file afterwards.
                If objPkt.nMessungen < 1 Then GravPunkte.colGravPunkte.Remove(objPkt.pkz)
            Next


            'Polynomdatei erstellen---------------------------------------------------------
            Dim festpunktGewaehlt As Boolean = False
            ' Without chkAusgleichung neither adjustment runs and no adjustment table appears. The
            ' report then ends after the correction table, and the Nachweis and GIS files use the
            ' point values as they stand.
            If chkAusgleichung.Checked = True Then
                ' The flag starts false, so exactly one point, the first in collection order,
                ' becomes the fixed point.
                festpunktGewaehlt = False
                For Each objPkt In GravPunkte.colGravPunkte
                    ' Each point's real ap is saved in tag, and only the first point in collection
                    ' order is marked fixed ("1") for the drift adjustment. tag is copied back
                    ' after that adjustment, which must happen before PolynomdateiErstellenPunkte
                    ' and the second adjustment, because both run on the real ap values.
                    objPkt.tag = objPkt.ap
                    ' Every other point is made a new point ("0"), so all of them become unknowns
                    ' in the drift adjustment.
                    objPkt.ap = "0"
                    If festpunktGewaehlt = False Then
                        objPkt.ap = "1"               ' Festpunkt
                        festpunktGewaehlt = True
                    End If
                Next
                ' The first (drift) adjustment always runs as a free adjustment with the single
                ' fixed point chosen above, whatever adjustment type the user selected.
                erg(ERG_ARTAUSGL) = "0"                  ' Freie Ausgleichung
                ' With erg(ERG_ARTAUSGL) at "0", Ausgleichung numbers only points with ap "0" as
                ' unknowns, so the single "1" point enters as a constant. The call fills niveau,
                ' mfNiveau, the drift polynomials and each measurement's drift and verb.
                Ausgleichung() ' 1. Ausgleichung
                ' Tabelle: Verbesserung der Beobachtungen--------------------------------------------------------

                DruckKopf(arrProtokoll,
                          Uhrzeit,
                          Zeilen,
                          Seitennummer,
                          UNTERTRENNZEILE,
                          TRENNZEILE)


                For Each objFah In GravMessung.colFah
                    For Each objGms In objFah.colGeräte
                        ' The block-opening line reserves 8 + nMessungen. Example: Zeilen 30,
                        ' NBlatt 60 and 12 measurements give 50, and 50 + 20 > 60 starts a new
                        ' page. The block's own lines pass 0.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit, "", Zeilen, NBlatt, 8 + objGms.nMessungen, Seitennummer, UNTERTRENNZEILE, TRENNZEILE)
                        ' Typ appears twice in this header line, once after the slash and once as
                        ' its own field.
                        tStr = "Messfahrt: " & objFah.bezeichnung
                        tStr = tStr & ", Gravimeter: " & objGms.typ & "/" & objGms.bezeichnung
                        tStr = tStr & ", Typ: " & objGms.typ
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   tStr,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   UNTERTRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        ' Niveau, mF and the degree shown here are results of the first
                        ' adjustment.
                        tStr = "Niveau: " & Format(objGms.niveau, "0.0000")
                        ' mfNiveau is the mean error Ausgleichung gives for the device's level
                        ' unknown.
                        tStr = tStr & " mGal, mF: " & Format(objGms.mfNiveau, "0.0000")
                        ' mPolynom is the degree fixed by the selection above, not a result of the
                        ' adjustment.
                        tStr = tStr & " mGal, Driftpolynom: " & objGms.mPolynom & ". Grades"
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   tStr,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   UNTERTRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        ' Column titles for the four values printed per measurement below.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   "                        g(kor.)     V       Drift     g+Drift", Zeilen, NBlatt, 0, Seitennummer, UNTERTRENNZEILE, TRENNZEILE)
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   "       PKZ    Zeit       [mGal]   [mGal]   [mGal]      [mGal]",
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   UNTERTRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)

                        For Each objMes In objGms.colMessungen
                            ' This lists every measurement whose status is not "0", including
                            ' those without an active reading.
                            If objMes.status <> "0" Then
                                ' Identifier right-aligned to 10 characters, then two blanks and
                                ' the time text.
                                tStr = objMes.indexP.PadLeft(10)
                                tStr = tStr & "  " & objMes.zeitHMS
                                tStr = tStr & Format(objMes.wert, "0.0000").PadLeft(11)
                                tStr = tStr & Format(objMes.verb, "0.0000").PadLeft(9)
                                tStr = tStr & Format(objMes.drift, "0.0000").PadLeft(9)
                                ' wert still holds the corrected value without drift here.
                                ' Example: wert 12.3456 and drift -0.0123 print 12.3333 as
                                ' g+Drift.
                                tStr = tStr & Format(objMes.wert + objMes.drift, "0.0000").PadLeft(12)
                                DruckZeile(arrProtokoll,
                                           Uhrzeit,
                                           tStr,
                                           Zeilen,
                                           NBlatt,
                                           0,
                                           Seitennummer,
                                           UNTERTRENNZEILE,
                                           TRENNZEILE)
                            End If
                        Next
                        ' Each device block ends with a full separator.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   TRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                    Next
                Next
                ' The legend lines all pass 0, so they are not counted toward the page length.
                DruckZeile(arrProtokoll,
                           Uhrzeit, "", Zeilen, NBlatt, 0, Seitennummer, UNTERTRENNZEILE, TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Abkürzungen:",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' Legend for the first adjustment's table.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "g(kor.)    = Korrigierter Messwert (Gezeiteneinfluss, Luftdruck, Aufstellungshöhe)",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "V          = Verbesserung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "g(red.)    = Reduzierter Messwert (erste Messung = 0)",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "g+Drift    = Korrigierter Messwert (Driftkorrigiert)",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                '1.Ausgleichung berühmt.. jetzt addieren der driftkorrektur.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           UNTERTRENNZEILE,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)


                ' The drift from the first adjustment is added into wert itself. The second
                ' adjustment and the "v.d.Aus." column therefore see drift-corrected values. This
                ' only happens when chkAusgleichung is checked.
                For Each objFah In GravMessung.colFah
                    For Each objGms In objFah.colGeräte
                        For Each objMes In objGms.colMessungen
                            ' Every measurement gets its drift, including inactive ones, whose
                            ' drift is 0 unless Ausgleichung set it. Example: wert 10.0000 with
                            ' drift 0.0025 becomes 10.0025.
                            objMes.wert += objMes.drift
                        Next
                    Next
                Next

                For Each objPkt In GravPunkte.colGravPunkte
                    ' The real ap values come back before any later step reads them.
                    objPkt.ap = objPkt.tag
                Next

                ' The status text is set before the file is written, so it shows while the work
                ' runs.
                staLabel1.Text = "Polynomdatei (Messungen) wird erstellt..."
                ' Written only after the drift has been added into wert.
                PolynomdateiErstellenFahrten(GravMessung)

            End If
            'Ausgleichen Schwere

            staLabel1.Text = "Polynomdatei (Punkte) wird erstellt..."
            ' This runs even without chkAusgleichung, on the points' real ap values.
            PolynomdateiErstellenPunkte(GravPunkte)
            ' For the second adjustment, erg(ERG_ARTAUSGL) is 0 when Zwangsausgleichung is selected and 1
            ' otherwise.
            If optAusgleichungFest.Checked = True Then
                ' With "0", Ausgleichung makes only ap "0" points unknowns and holds the
                ' connection points at their schwere. With "1" every point is an unknown, the ap
                ' "1" points are handed to SWERES as the datum, and a set without any ap "1" point
                ' ends the adjustment with 3619.
                erg(ERG_ARTAUSGL) = "0"
            Else
                'Freier Ausgleich
                erg(ERG_ARTAUSGL) = "1"
            End If
            ' No drift unknowns in the second adjustment. Drift is estimated only in the first
            ' one, and its result is already contained in wert.
            erg(ERG_ARTDRIFT) = "0"          ' keine Driftkorrektur
            ' Reset to off first, so the scale unknown is active only when the checkbox below
            ' switches it on.
            erg(ERG_ARTMASSSTAB) = "0"
            erg(ERG_UNBMASSSTAB) = "0"
            ' The scale unknown is switched on in erg(ERG_ARTMASSSTAB) and erg(ERG_UNBMASSSTAB) only with Maßstabskorrektur.
            If chkKorrMassstab.Checked = True Then
                ' erg(ERG_ARTMASSSTAB) set to 1 makes Ausgleichung pass baarda = 1 for every
                ' observation, and later copy the calibration factor into erg(ERG_MASSSTAB).
                erg(ERG_ARTMASSSTAB) = "1"
                ' erg(ERG_UNBMASSSTAB) adds one unknown after the levels, and Ausgleichung reads
                ' the scale from that position.
                erg(ERG_UNBMASSSTAB) = "1"
            End If
            ' The second adjustment and all result tables depend on chkAusgleichung as well.
            If chkAusgleichung.Checked Then
                ' Status for the second adjustment.
                staLabel1.Text = "2. Ausgleichung (Schwerewertberechnung)..."
                ' This run uses the level count from the selection, no drift unknowns and the
                ' optional scale unknown. It writes ergebnis, mf, mfl and klaffung to the points
                ' and the residual statistics to the measurements.
                Ausgleichung() ' 2. Ausgleichung

                ' Ausgabe der Beobachtungen nach der Ausgleichung ---------------------------------

                Dim dGrobFehler As Double = 2
                ' The table of observations after the second adjustment starts on a new page.
                DruckKopf(arrProtokoll,
                          Uhrzeit,
                          Zeilen,
                          Seitennummer,
                          UNTERTRENNZEILE,
                          TRENNZEILE)

                For Each objFah In GravMessung.colFah
                    For Each objGms In objFah.colGeräte

                        ' The block-opening line passes 9 + nMessungen as its count argument.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   "",
                                   Zeilen,
                                   NBlatt,
                                   9 + objGms.nMessungen,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)

                        ' This header shows the device by bezeichnung only, while the first table
                        ' printed type/bezeichnung.
                        tStr = "Messfahrt: " & objFah.bezeichnung
                        tStr = tStr & ", Gravimeter: " & objGms.bezeichnung
                        tStr = tStr & ", Typ: " & objGms.typ
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   tStr,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   UNTERTRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        ' Niveau and mF now come from the second adjustment, which has replaced
                        ' the first adjustment's values.
                        tStr = "Niveau: " & Format(objGms.niveau, "0.0000").PadLeft(11) & " mGal"
                        tStr = tStr & ", mF: " & Format(objGms.mfNiveau, "0.0000").PadLeft(6) & " mGal"
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   tStr,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)

                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   UNTERTRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        ' These titles must stay aligned with the column widths used in the row
                        ' loop below.
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   "                       v.d.Aus.   n.d.Aus.     mF         V        EV       NV       ES         GF  ",
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   "       PKZ    Zeit      [mGal]     [mGal]    [mGal]     [mGal]     [%]             [mGal]     [mGal]",
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)
                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   UNTERTRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)

                        For Each objMes In objGms.colMessungen
                            ' Unlike the table after the first adjustment, which tests only
                            ' status, this table also requires an active reading.
                            If objMes.status <> "0" And PruefenObMindestensEineAblesungEinerMessungAktivIst(objMes) Then

                                ' Identifier and time are both right-aligned to 10 characters in
                                ' this table.
                                tStr = objMes.indexP.PadLeft(10)
                                tStr = tStr & objMes.zeitHMS.PadLeft(10)
                                ' wert already includes the drift added after the first
                                ' adjustment, which the legend calls v.d.Aus.
                                tStr = tStr & Format(objMes.wert, "0.0000").PadLeft(11)

                                ' Oversized values print as asterisks of the column width, so a
                                ' single outlier does not shift the columns after it.
                                If Math.Abs(objMes.wertAusg) > 9999 Then
                                    ' The asterisk text has the same width, 11, as the formatted
                                    ' value.
                                    tStr = tStr & "  *********"
                                Else
                                    tStr = tStr & Format(objMes.wertAusg, "0.0000").PadLeft(11)
                                End If
                                ' dZwischenwert is reused here for the mean error before
                                ' adjustment: mf times the same factor used for the weight. A
                                ' value of 100 or more is shown as "> 99" to keep the column nine
                                ' characters wide.
                                dZwischenwert = Convert.ToDouble(objMes.mf.Replace(".", ",")) * erg(ERG_MFFAKTOR)
                                ' Example: mf 0.015 with factor 2 gives 0.030 in this column.
                                If dZwischenwert < 100 Then
                                    tStr = tStr & Format(dZwischenwert, "0.000").PadLeft(9)
                                Else
                                    tStr = tStr & "     > 99"
                                End If
                                ' Corrections above 999 in magnitude print as asterisks of the
                                ' same width.
                                If Math.Abs(objMes.verb) > 999 Then
                                    tStr = tStr & "     ******"
                                Else
                                    tStr = tStr & Format(objMes.verb, "0.0000").PadLeft(11)
                                End If

                                'redundanzzahl
                                tStr = tStr & Format(objMes.redundanz * 100, "0.0").PadLeft(8)

                                ' Below a redundancy of 0.0005 the observation counts as not
                                ' controlled. The NK marker replaces the NV and ES values.
                                If objMes.redundanz > 0.0005 Then
                                    ' NV values of 1000 or more print as eight-character
                                    ' asterisks.
                                    If Math.Abs(objMes.normVerb) < 1000 Then
                                        tStr = tStr & Format(objMes.normVerb, "0.0").PadLeft(8)
                                    Else
                                        tStr = tStr & "     ***"
                                    End If
                                    ' An influence above 1 in magnitude prints as asterisks.
                                    ' Smaller values keep four decimals.
                                    If Math.Abs(objMes.einfluss) > 1 Then
                                        tStr = tStr & "     ******"
                                    Else
                                        tStr = tStr & Format(objMes.einfluss, "0.0000").PadLeft(11)
                                    End If

                                Else
                                    ' The marker is as wide as the NV and ES columns it replaces,
                                    ' 8 + 11 = 19 characters.
                                    tStr = tStr & "  ------ NK -------"
                                End If
                                ' The GF column is filled only when the normalized correction
                                ' exceeds dGrobFehler (2). Otherwise blanks of the same width keep
                                ' the columns aligned.
                                If objMes.normVerb > dGrobFehler Then
                                    ' The GF value prints as asterisks when it is 100000 or more
                                    ' in magnitude.
                                    If Math.Abs(objMes.grobFehler) > 99999 Then
                                        tStr = tStr & "  *********"
                                    Else
                                        tStr = tStr & Format(objMes.grobFehler, "0.0000").PadLeft(11)
                                    End If
                                Else
                                    ' Eleven blanks fill the GF column when no gross error is
                                    ' suspected.
                                    tStr = tStr & "           "
                                End If
                                ' The trailing "****" flags low redundancy (below 0.1) or a
                                ' suspected gross error. The legend lists neither rule.
                                If (objMes.redundanz < 0.1) Or (objMes.normVerb > dGrobFehler) Then
                                    ' The marker can appear without a GF value, namely for
                                    ' redundancy below 0.1 with a small NV.
                                    tStr = tStr & "     ****"
                                Else
                                    tStr = tStr & "         "
                                End If

                                DruckZeile(arrProtokoll,
                                           Uhrzeit,
                                           tStr,
                                           Zeilen,
                                           NBlatt,
                                           0,
                                           Seitennummer,
                                           UNTERTRENNZEILE,
                                           TRENNZEILE)
                            End If
                        Next

                        DruckZeile(arrProtokoll,
                                   Uhrzeit,
                                   TRENNZEILE,
                                   Zeilen,
                                   NBlatt,
                                   0,
                                   Seitennummer,
                                   UNTERTRENNZEILE,
                                   TRENNZEILE)

                    Next
                Next

                ' A reservation of 12 keeps the legend block together. Example: Zeilen 40 and
                ' NBlatt 60 give 52, and 52 + 12 > 60 starts a new page.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Abkürzungen:",
                           Zeilen,
                           NBlatt,
                           12,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "v.d.Aus.   = Beobachtung vor der Ausgleichung (Driftkorrigiert)",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "n.d.Aus.   = Beobachtung nach der Ausgleichung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "mF         = Mittlerer Fehler vor der Ausgleichung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' The legend lists P, but the table above has no weight column.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "P          = Gewicht der Beobachtung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "V          = Verbesserung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "EV         = Kontrolliertheit (Einfluss auf die Verbesserung)",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "NV         = Normierte Verbesserung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "ES         = Einfluss der Beobachtung auf den Schwerewert",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "GF         = Vermutlicher grober Fehler",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "NK         = Nicht kontrolliert",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           TRENNZEILE,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                '----------------------------------------------------------------------------------

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "",
                           Zeilen,
                           NBlatt,
                           5,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' erg(ERG_UNBMASSSTAB) is "1" only when Maßstabskorrektur is checked.
                If erg(ERG_UNBMASSSTAB) = 0 Then
                    ' The line is passed with 0 and so is not counted.
                    DruckZeile(arrProtokoll,
                               Uhrzeit,
                               "Keine Maßstabsunbekannte",
                               Zeilen,
                               NBlatt,
                               0,
                               Seitennummer,
                               UNTERTRENNZEILE,
                               TRENNZEILE)
                Else
                    ' The scale line is printed only when a scale unknown took part in the second
                    ' adjustment.
                    tStr = "Maßstab ist Arbeitsgebietsbezogen = "
                    ' erg(ERG_MASSSTAB) holds the deviation of the scale, and 1 is added for printing:
                    ' 0.000012 prints as 1.000012. erg(ERG_MFMASSSTAB) prints as sM.
                    tStr = tStr & Format(1 + erg(ERG_MASSSTAB), "0.000000").PadLeft(11)
                    ' The addition of 0 converts the stored text to a number before Format applies
                    ' the six-decimal pattern.
                    tStr = tStr & ", sM= " & Format(0 + erg(ERG_MFMASSSTAB), "0.000000")
                    DruckZeile(arrProtokoll,
                               Uhrzeit,
                               tStr,
                               Zeilen,
                               NBlatt,
                               0,
                               Seitennummer,
                               UNTERTRENNZEILE,
                               TRENNZEILE)
                End If
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "", Zeilen, NBlatt, 0, Seitennummer, UNTERTRENNZEILE, TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           TRENNZEILE,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' The point result table always starts on a fresh page.
                DruckKopf(arrProtokoll,
                          Uhrzeit,
                          Zeilen,
                          Seitennummer,
                          UNTERTRENNZEILE,
                          TRENNZEILE)
                ' The first of three title lines. Its two captions sit above the last two columns
                ' of the row layout.
                tStr = "                                                                                                 Aufstell-  relative"

                ' This title passes 3 while the two title lines after it pass 0. Together with the
                ' 1 per point row, this is all the table's page accounting.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           3,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                tStr = "          PKZ  Schwerewert    Ss      Ssl    "
                ' The fourth column caption depends on the adjustment type: Klaff. for free, Diff.
                ' for constrained.
                If Me.optAusgleichungFrei.Checked = True Then tStr = tStr & "Klaff."
                If Me.optAusgleichungFest.Checked = True Then tStr = tStr & " Diff."
                tStr = tStr & "  SST      Höhe  HST  Ord.  Gen.  Messdatum   höhe       Höhe"
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' Unit line for the columns above.
                tStr = "                    [mGal]  [mGal]  [mGal]   [mGal]            [m]            stufe   Mon.Jahr     [m]        [m]"
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           UNTERTRENNZEILE,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' Points are listed in collection order, the same order that decided the fixed
                ' point of the first adjustment.
                For Each objPkt In GravPunkte.colGravPunkte

                    ' Connection points are marked AP by any ap value other than "0".
                    If objPkt.ap = "0" Then
                        tStr = "   "
                    Else
                        tStr = "AP "
                    End If
                    ' The point identifier is right-aligned to 10 characters after the
                    ' three-character marker.
                    tStr = tStr & objPkt.pkz.PadLeft(10)
                    ' Result column: the adjusted value for new points (ap "0") and for every
                    ' point in a free adjustment. In a constrained adjustment the connection
                    ' points show their given schwere.
                    If optAusgleichungFrei.Checked = True Or objPkt.ap = "0" Then
                        ' ergebnis comes from y in Ausgleichung. It is set only for points that
                        ' had an unknown, which in a constrained run means only ap "0" points.
                        tStr = tStr & Format(objPkt.ergebnis, "0.0000").PadLeft(13)
                    Else
                        tStr = tStr & Format(objPkt.schwere, "0.0000").PadLeft(13)
                    End If
                    If objPkt.ap = "0" Then
                        'Verbesserung...
                        If Math.Abs(objPkt.mf) < 100 Then
                            ' Ss prints mf, the mean error of the adjusted gravity from
                            ' Ausgleichung.
                            tStr = tStr & Format(objPkt.mf, "0.0000").PadLeft(8)
                        Else
                            tStr = tStr & "  ******"
                        End If
                        If Math.Abs(objPkt.mfl) < 100 Then
                            ' A negative mfl is printed as "eM", which the legend lists as
                            ' Einzelmessung.
                            If objPkt.mfl < 0 Then
                                ' mfl is -1 when the point has no redundancy share or M0 is 0, and
                                ' the legend marks that as a single measurement.
                                tStr = tStr & "    eM  "
                            Else
                                tStr = tStr & Format(objPkt.mfl, "0.0000").PadLeft(8)
                            End If
                        Else
                            tStr = tStr & "  ******"
                        End If
                        If optAusgleichungFrei.Checked = False Then
                            ' Diff. is printed only in a constrained adjustment and only for
                            ' points whose h_schwere is 1. Otherwise nine blanks hold the column.
                            If objPkt.h_schwere = 1 Then
                                ' h_schwere is a point field read only here. The difference is
                                ' ergebnis minus schwere.
                                If Math.Abs(objPkt.ergebnis - objPkt.schwere) < 1000 Then
                                    tStr = tStr & Format(objPkt.ergebnis - objPkt.schwere, "0.0000").PadLeft(9)
                                Else
                                    tStr = tStr & "   ******"
                                End If
                            Else
                                tStr = tStr & "         "
                            End If
                        Else
                            tStr = tStr & "         "
                        End If


                    Else

                        ' In a free adjustment connection points are unknowns too, so they get Ss
                        ' and Ssl like new points.
                        If optAusgleichungFrei.Checked = True Then
                            If Math.Abs(objPkt.mf) < 100 Then
                                tStr = tStr & Format(objPkt.mf, "0.0000").PadLeft(8)
                            Else
                                tStr = tStr & "  ******"
                            End If
                            If Math.Abs(objPkt.mfl) < 100 Then
                                If objPkt.mfl < 0 Then
                                    tStr = tStr & "    eM  "
                                Else
                                    tStr = tStr & Format(objPkt.mfl, "0.0000").PadLeft(8)
                                End If
                            Else
                                tStr = tStr & "  ******"
                            End If

                            ' In a free adjustment the connection points show their Klaffung.
                            ' klaffung was reset to 0 in the point statistics and is read again
                            ' for the point GIS file.
                            If Math.Abs(objPkt.klaffung) < 1000 Then
                                ' klaffung here is ergebnis minus schwere as set by Ausgleichung
                                ' for points with an unknown.
                                tStr = tStr & Format(objPkt.klaffung, "0.0000").PadLeft(9)
                            Else
                                tStr = tStr & "    *****"
                            End If

                        Else

                            ' Eight, eight and nine blanks stand in for the Ss, Ssl and Diff.
                            ' columns of a connection point in a constrained adjustment.
                            tStr = tStr & "        "
                            ' Together these three fields keep the following columns aligned with
                            ' the rows of new points.
                            tStr = tStr & "        "
                            tStr = tStr & "         "

                        End If

                    End If

                    ' sst and hst are printed as stored on the point. Only the Nachweis file
                    ' replaces sst with the job's SST for new points.
                    tStr = tStr & objPkt.sst.PadLeft(5)
                    ' Val cuts a comma-decimal height at the comma.
                    tStr = tStr & Format(Val(objPkt.hoehe), "0.000").PadLeft(10)
                    tStr = tStr & objPkt.hst.PadLeft(5)

                    ' Ordnung is taken from the job field, so every point prints the same value.
                    tStr = tStr & txtOrdnung.Text.PadLeft(4)
                    ' Ordnung and Stufe come from the job fields and are the same for every point.
                    tStr = tStr & txtStufe.Text.PadLeft(6)
                    ' Date.FromOADate turns the stored day number back into a date. Substring(3,
                    ' 7) gives "MM.yyyy" only when the current culture's date text starts as
                    ' "dd.MM.yyyy". Under another date format it cuts out a different part.
                    tStr = tStr & "      " & Date.FromOADate(objPkt.dMessung).ToString.Substring(3, 7)
                    ' hMessung is the mean instrument height from the point statistics above.
                    tStr = tStr & Format(objPkt.hMessung, "0.000").PadLeft(8)
                    ' dh is a point field printed in the relative height column.
                    tStr = tStr & Format(objPkt.dh, "0.000").PadLeft(11)

                    ' Each point row passes 1, so long point lists break pages row by row.
                    DruckZeile(arrProtokoll,
                               Uhrzeit,
                               tStr,
                               Zeilen,
                               NBlatt,
                               1,
                               Seitennummer,
                               UNTERTRENNZEILE,
                               TRENNZEILE)


                Next

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           UNTERTRENNZEILE,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' A reservation of 16 keeps most of the fourteen legend lines on one page. The
                ' following lines pass 0.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Abkürzungen:",
                           Zeilen,
                           NBlatt,
                           16,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "AP         = Anschlußpunktkennung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "PKZ        = Punktkennzeichen",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Ss         = Mittlerer Fehler des Schwerewertes",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Ssl        = Lokaler mittlerer Fehler des Schwerewertes",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "eM         = Einzelmessung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Diff.      = Differenz zwischen vor und nach der Ausgleichung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Klaff.     = Klaffung der Schwerewerte bei freier Ausgleichung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "SST        = Schwerestatus",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "HST        = Höhenstatus",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Ord.       = Ordnung",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Gen.stufe  = Genauigkeitsstufe",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Mon.Jahr   = Monat und Jahresangabe",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Festl.     = Festlegung (Vermarkung)",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "Sensor     = Sensitiver Punkt des Gravimeters",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           TRENNZEILE,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' Abschlußergebnisse
                DruckKopf(arrProtokoll,
                          Uhrzeit,
                          Zeilen,
                          Seitennummer,
                          UNTERTRENNZEILE,
                          TRENNZEILE)

                ' A reservation of 20 keeps the summary block together on the page.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "",
                           Zeilen,
                           NBlatt,
                           20,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' The drift count is the one built during the device selection. The second
                ' adjustment had no drift unknowns.
                tStr = "Anzahl der Driftunbekannten     :" & erg(ERG_UNBDRIFT).PadLeft(5)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' One line per iteration of the second adjustment; an iteration count of 0 prints
                ' nothing. A maximum influence of 1000 or more is shown as asterisks.
                For iFehler = 1 To erg(ERG_NITERATION)
                    ' The label appears on the first iteration line only. Later lines are indented
                    ' by the same width.
                    If iFehler = 1 Then
                        tStr = "max.Einfluss "
                    Else
                        tStr = "             "
                    End If
                    tStr = tStr & "Iteration " & iFehler.ToString.PadLeft(2) & "       : "
                    ' The stored value is formatted text, so CDbl reads it back with the same
                    ' culture that wrote it.
                    If CDbl(iter(iFehler, ITER_MAXWERT)) < 1000 Then
                        ' The text already has four decimals and is right-aligned to 9 characters.
                        tStr = tStr & iter(iFehler, ITER_MAXWERT).PadLeft(9)
                    Else
                        tStr = tStr & "*********"
                    End If
                    ' ITER_BEIGMS holds the measurement's zero-based position within its device.
                    tStr = tStr & " mGal bei Messfahrt: " & iter(iFehler, ITER_BEIFAH)
                    tStr = tStr & ", Messung Nr.: " & iter(iFehler, ITER_BEIGMS)
                    tStr = tStr & ", PKZ: " & iter(iFehler, ITER_BEIMES)
                    DruckZeile(arrProtokoll,
                               Uhrzeit,
                               tStr,
                               Zeilen,
                               NBlatt,
                               0,
                               Seitennummer,
                               UNTERTRENNZEILE,
                               TRENNZEILE)
                Next

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' erg values are strings, so PadLeft aligns them as text.
                tStr = "Anzahl der Maßstabsunbekannten  :" & erg(ERG_UNBMASSSTAB).PadLeft(5)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' The level count is the number of devices kept by the selection.
                tStr = "Anzahl der Niveauunbekannten    :" & erg(ERG_UNBNIVEAU).PadLeft(5)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' ERG_UNBSCHWERE is the n of the last adjustment, the number of point unknowns.
                tStr = "Anzahl der Schwereunbekannten   :" & erg(ERG_UNBSCHWERE).PadLeft(5)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "",
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' The restriction count is the rank value returned by SWELOE.
                tStr = "Anzahl der Restriktionen        :" & erg(ERG_RESTRIKTIONEN).PadLeft(5)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' The observation count includes only measurements with status "1" and an active
                ' reading.
                tStr = "Anzahl der Beobachtungen        :" & erg(ERG_MESSUNGEN).PadLeft(5)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' The degrees of freedom are computed in Ausgleichung from these same counts.
                tStr = "Redundanz (Freiheitsgrade)      :" & erg(ERG_REDUNDANZ).PadLeft(5)
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' The redundancy check, both PVV sums and s0 are multiplied by 1000 before
                ' formatting.
                tStr = "Redundanz (Kontrolle = Summe ri):" & Format(Val(erg(ERG_REDKONT) * 1000), "0,0").PadLeft(9).Replace(".", ",")
                ' The sum of redundancy numbers is printed beside the computed redundancy so the
                ' two can be compared.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "",
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                tStr = "Summe PVV aus Fehlergleichungen :" & Format(Val(erg(ERG_SUMMEPVVFEHL) * 1000), "0,000").PadLeft(9).Replace(".", ",")
                ' The sum is formed in Ausgleichung from the final pass's verb and weight values.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                tStr = "Summe PVV aus Normalgleichungen :" & Format(Val(erg(ERG_SUMMEPVVNORM) * 1000), "0,000").PadLeft(9).Replace(".", ",")
                ' SWELOE returns dpvv. It is printed next to the sum from the observation
                ' equations, which should agree with it.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           "",
                           Zeilen,
                           NBlatt,
                           0,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)
                ' M0 is the value SWELOE returned. Ausgleichung also uses it for each point's mfl.
                tStr = "Gewichtseinheitsfehler (s0)     :" & Format(Val(erg(ERG_M0) * 1000), "0,000").PadLeft(9).Replace(".", ",")
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           tStr,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' Separator after the summary figures.
                DruckZeile(arrProtokoll,
                           Uhrzeit,
                           TRENNZEILE,
                           Zeilen,
                           NBlatt,
                           1,
                           Seitennummer,
                           UNTERTRENNZEILE,
                           TRENNZEILE)

                ' The credit line appears only when ETERNA is selected and tide correction is on.
                If FrmOptionen.optGezeitenETERNA.Checked = True And chkKorrGezeiten.Checked = True Then
                    tStr = "Gezeitenreduktion durch ETERNA-x et34-x-v80 von Dr. Erik Muster"
                    DruckZeile(arrProtokoll,
                               Uhrzeit,
                               tStr,
                               Zeilen,
                               NBlatt,
                               1,
                               Seitennummer,
                               UNTERTRENNZEILE,
                               TRENNZEILE)


                    ' The separator is printed only together with the credit line.
                    DruckZeile(arrProtokoll,
                               Uhrzeit,
                               TRENNZEILE,
                               Zeilen,
                               NBlatt,
                               1,
                               Seitennummer,
                               UNTERTRENNZEILE,
                               TRENNZEILE)
                End If
                'Polynomdatei mit Klaffungen erstellen-------------------------------------------------------
                PolynomdateiErstellenKlaffungen(GravPunkte)

                ' The status text is set after the file is created, so it stays visible until the
                ' Nachweis stage replaces it.
                staLabel1.Text = "Polynomdatei (Klaffungen) wird erstellt..."
            End If

            'Nachweisdatei erstellen--------------------------------------------------------

            If chkNachweisdatei.Checked = True Then
                ' The Nachweis file is written from the point values as they are now, adjusted or
                ' not.
                staLabel1.Text = "Datei zur Fortführung des Nachweis wird erstellt..."
                ' arrNachweis is cleared, so each evaluation writes a complete new file.
                arrNachweis.Clear()
                ' Header lines of the Nachweis file start with ";".
                arrNachweis.Add(";")
                arrNachweis.Add("; Datei zur Fortführung des Nachweis - Schwere")
                arrNachweis.Add("; " & txtArbeitsnummer.Text & " " & txtArbeitsname.Text)
                arrNachweis.Add("; Schwerestatus:" & txtSST.Text)
                ' The header counts every remaining point, while records below are written only
                ' for ap "0" and "1". A point with another ap counts but gets no record.
                arrNachweis.Add("; Punkteanzahl:" & GravPunkte.colGravPunkte.Count)
                ' Now is turned into text with the current culture's date format.
                arrNachweis.Add("; Datum:" & Now())
                arrNachweis.Add(";")

                For Each objPkt In GravPunkte.colGravPunkte
                    ' Only points with ap "0" or "1" are written. New points carry the adjusted
                    ' result with the job's SST, Ordnung and Stufe. Connection points carry their
                    ' given schwere and own sst, with Ordnung and Stufe left empty so both record
                    ' kinds keep the same field positions.
                    If objPkt.ap = "0" Then
                        ' Each record is one comma-separated line that starts with the ap value.
                        tStr = objPkt.ap
                        tStr = tStr & "," & objPkt.pkz
                        ' The adjusted gravity is printed with three decimals, right-aligned to
                        ' 10.
                        tStr = tStr & "," & Format(objPkt.ergebnis, "0.000").PadLeft(10)
                        ' New points take the job's SST, not their own stored sst.
                        tStr = tStr & "," & txtSST.Text
                        tStr = tStr & "," & Format(objPkt.hoehe, "0.000").PadLeft(10)
                        tStr = tStr & "," & objPkt.hst
                        tStr = tStr & "," & txtOrdnung.Text
                        tStr = tStr & "," & txtStufe.Text
                        tStr = tStr & "," & Format(objPkt.hMessung, "0.000").PadLeft(6)
                        tStr = tStr & "," & Format(objPkt.dh, "0.00").PadLeft(6)
                        tStr = tStr & "," & txtArbeitsnummer.Text
                        ' The same month-and-year cut as in the point table, with the same
                        ' dependence on the culture's date format.
                        tStr = tStr & "," & Date.FromOADate(objPkt.dMessung).ToString.Substring(3, 7)
                        ' The current date and time are cut to 10 characters.
                        tStr = tStr & "," & Now.ToString.Substring(0, 10)
                        arrNachweis.Add(tStr)
                    End If
                    ' A connection point's record keeps its given schwere with three decimals.
                    If objPkt.ap = "1" Then
                        tStr = objPkt.ap
                        tStr = tStr & "," & objPkt.pkz
                        tStr = tStr & "," & Format(objPkt.schwere, "0.000").PadLeft(10)
                        tStr = tStr & "," & objPkt.sst
                        tStr = tStr & "," & Format(objPkt.hoehe, "0.000").PadLeft(10)
                        tStr = tStr & "," & objPkt.hst
                        ' These two empty fields stand in for Ordnung and Stufe.
                        tStr = tStr & ","
                        tStr = tStr & ","
                        tStr = tStr & "," & Format(objPkt.hMessung, "0.000").PadLeft(6)
                        tStr = tStr & "," & Format(objPkt.dh, "0.00").PadLeft(6)
                        tStr = tStr & "," & txtArbeitsnummer.Text
                        tStr = tStr & "," & Date.FromOADate(objPkt.dMessung).ToString.Substring(3, 7)
                        tStr = tStr & "," & Now.ToString.Substring(0, 10)
                        arrNachweis.Add(tStr)
                    End If
                Next

                ' The Nachweis file is overwritten. Its overwrite was confirmed at the start or
                ' the file did not exist.
                Using writer = New StreamWriter(txtNachweisdatei.Text)
                    For iFehler = 0 To arrNachweis.Count - 1
                        writer.WriteLine(arrNachweis(iFehler))
                    Next
                End Using

            End If

            'arrGrafik befüllen
            If chkGrafikdatei.Checked = True Then
                ' ersterPunkt marks the first measurement of each device, which only sets the
                ' start point.
                Dim ersterPunkt As Boolean = True
                Dim VonPunkt As String = ""
                ' x and y are placeholder coordinates. They stay in a line when its point is not
                ' found in the list.
                Dim VonX As String = "x"
                Dim VonY As String = "y"
                Dim NachPunkt As String = ""
                Dim NachX As String = "x"
                Dim NachY As String = "y"
                arrGrafik1.Clear()
                arrGrafik2.Clear()
                For Each objPkt In GravPunkte.colGravPunkte
                    ' Decimal commas become dots so the WKT coordinates read as numbers. Fields
                    ' are separated by semicolons.
                    VonX = objPkt.strLaenge.Replace(",", ".")
                    ' breite gives the second coordinate of the WKT point, after the longitude.
                    VonY = objPkt.strBreite.Replace(",", ".")
                    ' Each point line has the form pkz;POINT(x y);5652;klaffung.
                    tStr = objPkt.pkz
                    tStr = tStr & ";" & "POINT("
                    tStr = tStr & VonX & " " & VonY
                    tStr = tStr & ")"
                    ' The same constant field is written in both GIS files.
                    tStr = tStr & ";" & "5652"
                    ' klaffung is turned into text with the current culture, and its decimal comma
                    ' becomes a dot.
                    tStr = tStr & ";" & objPkt.klaffung.ToString.Replace(",", ".")
                    arrGrafik1.Add(tStr)
                Next
                For Each objFah In GravMessung.colFah
                    For Each objGms In objFah.colGeräte
                        ' One line per pair of consecutive measurements of a device, from the
                        ' previous point to the current one. The first measurement only sets the
                        ' start point. Status is not checked here.
                        ersterPunkt = True
                        For Each objMes In objGms.colMessungen
                            ' A device's first measurement starts a path, so with k measurements
                            ' the device gives k - 1 lines.
                            If ersterPunkt = True Then
                                ersterPunkt = False
                                NachPunkt = objMes.indexP
                            Else
                                ' The previous end point becomes the new start point, so
                                ' consecutive lines share a point.
                                VonPunkt = NachPunkt
                                NachPunkt = objMes.indexP
                                ' A point no longer in the list (removed above for lack of active
                                ' measurements) keeps the placeholders, not the last pair's values.
                                VonX = "x"
                                VonY = "y"
                                NachX = "x"
                                NachY = "y"
                                For Each objPkt In GravPunkte.colGravPunkte
                                    If objPkt.pkz = VonPunkt Then
                                        ' Here laenge and breite are taken as they are, not the
                                        ' strLaenge and strBreite texts with the comma replacement
                                        ' used for the point file.
                                        VonX = objPkt.laenge
                                        VonY = objPkt.breite
                                    End If
                                    If objPkt.pkz = NachPunkt Then
                                        NachX = objPkt.laenge
                                        NachY = objPkt.breite
                                    End If
                                Next
                                ' Each line record has the form von;nach;LINESTRING(...);5652;1.
                                tStr = VonPunkt & ";" & NachPunkt
                                tStr = tStr & ";" & "LINESTRING" & "(" & VonX & " " & VonY & ", " & NachX & " " & NachY & ")"
                                ' Every line ends with the constant field 1.
                                tStr = tStr & ";" & "5652" & ";" & "1"
                                arrGrafik2.Add(tStr)
                            End If
                        Next
                    Next
                Next

                ' The GIS files are overwritten without a question, unlike the result and Nachweis
                ' files. StreamWriter writes UTF-8.
                Using writer = New StreamWriter(txtGrafikdatei1.Text)
                    ' Each stored line becomes one line of the point file.
                    For iFehler = 0 To arrGrafik1.Count - 1
                        writer.WriteLine(arrGrafik1(iFehler))
                    Next
                End Using
                ' The line file is written separately with the same loop.
                Using writer = New StreamWriter(txtGrafikdatei2.Text)
                    For iFehler = 0 To arrGrafik2.Count - 1
                        writer.WriteLine(arrGrafik2(iFehler))
                    Next
                End Using
            End If

            'Protokolldatei schreiben--------------------------------------------------------
            Using writer = New StreamWriter(txtErgebnisdatei.Text)
                ' The full report replaces any partial one. It is written after the Nachweis and
                ' GIS files, so the viewer opens only once all files are done.
                For iFehler = 0 To arrProtokoll.Count - 1
                    ' Every line collected since the header, including form feeds at page breaks,
                    ' is written in order.
                    writer.WriteLine(arrProtokoll(iFehler))
                Next
            End Using

            ' OK is set before the viewer starts, so it shows while the viewer opens.
            staLabel1.Text = "OK"

            ' The quoted path is passed as one argument, as in the error branch.
            Dim args As String = Chr(34) & txtErgebnisdatei.Text & Chr(34)

            ' The viewer program is the one named in the options. Process.Start returns at once,
            ' without waiting for the viewer to close.
            System.Diagnostics.Process.Start(FrmOptionen.txtExeTextdateien.Text, args)
        Else
            ' Nothing is evaluated until the input files are loaded.
            MessageBox.Show("Dateien mussen eingeladen werden!")
        End If

    End Sub


#End Region

#End Region
End Class
