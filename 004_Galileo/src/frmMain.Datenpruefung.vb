' Checks the loaded measurement trips, gravimeters and points for missing or inconsistent values,
' writes every finding as a paged protocol line through DruckZeile, and returns the last error
' number found. Three writers then add sections to the .txp file, whose path follows the
' result-file text box: trips with their polynomial and measurement values, point gravity values,
' and klaffung values. The trip writer has to run first, because AppendAllLines creates a missing
' file while the point and klaffung writers skip it. Event handlers open the map and edit dialogs
' only while datenSindEingeladen is set, and clear that flag after an edit so the files must be
' read in again.
Imports System
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.IO
Imports System.ComponentModel


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Konstanten und Variablen"
#End Region

#Region "Methoden"
    ''' <summary>
    ''' Runs every check in a fixed order and never stops early, so one call reports all findings.
    ''' Each failing check overwrites the return value, so the caller gets the number of the last
    ''' failure only. For example, a reading without a time (1518) plus an unknown point (1531)
    ''' returns 1531. The result is 0 only when nothing failed.
    ''' </summary>
    Private Function hDatentest(ByRef datei As ArrayList) As Integer
        ' Rückgabe: Gültige Fehlernummer oder 0
        ' datei:    ArrayList, in welchem die Fehler- und Warnmeldungen übertragen werden

        Dim Fehlerpunkt As String
        Dim strZeit As String
        Dim Zeilen As Integer
        Dim Zeilenzaehler As Integer
        Dim Seitenzaehler As Integer
        Dim PunktNr, FahrtNr, GeräteNr As Integer
        Dim i As Integer
        Dim FahrtApNr As Integer
        Dim stTitel, stUntertitel, stDoppellinie, stLinie As String

        'Variablen belegen
        strZeit = Format(Now(), "dd.MM.yyyy HH:mm:ss")
        Zeilenzaehler = 0
        Seitenzaehler = 0
        ' Lines per page come from the options form. CInt raises an exception if that text is not
        ' a number, before anything is written.
        Zeilen = CInt(FrmOptionen.txtZeilenBlatt.Text)
        hDatentest = 0

        stTitel = ""
        For i = 1 To 57
            stTitel += " "
        Next
        stTitel += "Galileo"

        stUntertitel = ""
        For i = 1 To 52
            stUntertitel += " "
        Next
        stUntertitel += "Ergebnisprotokoll"

        ' Both rulers are 120 characters wide and are passed to every DruckZeile call together
        ' with the page counters.
        stDoppellinie = ""
        For i = 1 To 120
            stDoppellinie += "="
        Next

        stLinie = ""
        For i = 1 To 120
            stLinie += "-"
        Next

        ' An existing result file is only made writable again and gets no header. The block with
        ' the file path and the time is written only when the file does not exist yet.
        If System.IO.File.Exists(txtErgebnisdatei.Text) Then
            If (System.IO.File.GetAttributes(txtErgebnisdatei.Text) And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                ' Schreibschutz entfernen
                System.IO.File.SetAttributes(txtErgebnisdatei.Text, IO.File.GetAttributes(txtErgebnisdatei.Text) And Not IO.FileAttributes.ReadOnly)
            End If
        Else

            'Angabe der Projektdateien den Protokoll voranhängen
            DruckZeile(datei, strZeit, (stLinie), Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
            DruckZeile(datei, strZeit, "", Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
            DruckZeile(datei, strZeit, stLinie, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
            DruckZeile(datei, strZeit, (stDoppellinie), Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
            DruckZeile(datei, strZeit, "", Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
            DruckZeile(datei, strZeit, (stDoppellinie), Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
            DruckZeile(datei, strZeit, ("Datei:"), Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
            DruckZeile(datei, strZeit, ("  " & txtErgebnisdatei.Text), Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
            DruckZeile(datei, strZeit, ("  " & Now().ToString), Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)

        End If
        ' The section heading for the input test is written in both cases, so it follows either
        ' the new header or the existing file content.
        DruckZeile(datei, strZeit, (stLinie), Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
        DruckZeile(datei, strZeit, "", Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
        DruckZeile(datei, strZeit, "Test der Eingabedaten", Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
        DruckZeile(datei, strZeit, "", Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
        DruckZeile(datei, strZeit, stLinie, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
        '-----------------------------------------------------------------------
        'Messungen testen
        If GravMessung.colFah.Count = 0 Then
            hDatentest = 1511
            DruckZeile(datei, strZeit, ("Keine Messfahrten in der Messdatendatei"), Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
        Else
            For FahrtNr = 1 To GravMessung.colFah.Count
                With GravMessung.colFah(FahrtNr)
                    ' Devices are counted here by gAnzahl, and the loop below uses it as its
                    ' bound. The later point lookup uses colGeräte.Count instead.
                    If GravMessung.colFah(FahrtNr).gAnzahl = 0 Then
                        hDatentest = 1512
                        Fehlerpunkt = "Messfahrt: " & GravMessung.colFah(FahrtNr).bezeichnung & " Keine Messungen vorhanden"
                        DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                    End If
                    For GeräteNr = 1 To GravMessung.colFah(FahrtNr).gAnzahl
                        With GravMessung.colFah(FahrtNr).colGeräte(GeräteNr)
                            For FahrtApNr = 1 To GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen.Count
                                With GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr)
                                    ' A measurement with no readings is reported once, and the
                                    ' reading loop below then runs zero times for it.
                                    If GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr).colAblesungen.Count = 0 Then
                                        hDatentest = 1513
                                        Fehlerpunkt = "Punkt: " & GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr).indexP & " ,Datum: " & GravMessung.colFah(FahrtNr).datum & " Keine Ablesungen vorhanden"
                                        DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                                    End If
                                    For j = 1 To GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr).colAblesungen.Count
                                        With GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr).colAblesungen(j)
                                            ' A decimal time of exactly zero is taken as no time
                                            ' given. The message names the reading by its running
                                            ' number j, starting at 1.
                                            If GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr).colAblesungen(j).UhrzeitDez = 0 Then
                                                hDatentest = 1518
                                                Fehlerpunkt = "Punkt: " & GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr).indexP & ", Datum: " & GravMessung.colFah(FahrtNr).datum & ", Gravimeter: " & GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).bezeichnung & ", Ablesung: " & j & " Keine Zeit angegeben"
                                                DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                                            End If
                                        End With
                                    Next j
                                    '--------------------------------------------------------------------
                                End With
                            Next FahrtApNr

                        End With 'GravMessung.colFah(FahrtNr).colGeräte(GeräteNr)
                    Next GeräteNr

                End With 'GravMessung.colFah(FahrtNr)
            Next FahrtNr
        End If

        '-----------------------------------------------------------
        'Gravimeter
        If GravHT.colGravHT.Count = 0 Then
            hDatentest = 1521
            Fehlerpunkt = "Keine Gravimeterdaten vorhanden"
            DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)

        Else
            ' Both checks apply to the same entry independently. If type and number are both
            ' empty, two lines are written and 1523 remains as the result.
            For i = 1 To GravHT.colGravHT.Count
                With GravHT.colGravHT(i)
                    If .typ = "" Then
                        hDatentest = 1522
                        Fehlerpunkt = "Gravimeter: " & .nummer & " Typ unbekannt"
                        DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                    End If
                    ' The message uses the running index i, because the number it would otherwise
                    ' show is the empty value.
                    If .nummer = "" Then
                        hDatentest = 1523
                        Fehlerpunkt = "Gravimeter: Lfd.Nr." & i & " Bezeichnung fehlt"
                        DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                    End If
                End With
            Next
        End If

        'Punkte
        If GravPunkte.colGravPunkte.Count = 0 Then
            hDatentest = 1531
            Fehlerpunkt = "Keine Punktdaten vorhanden"
            DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
        Else
            For i = 1 To GravPunkte.colGravPunkte.Count
                With GravPunkte.colGravPunkte(i)
                    ' A point code must be exactly 10 characters long.
                    If .pkz.Length <> 10 Then
                        hDatentest = 1532
                        Fehlerpunkt = "Punkt: " & CStr(.pkz) & " hat kein passendes Punktkennzeichen"
                        DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                    End If
                    ' Zero counts as missing for latitude, longitude and height alike. Each check
                    ' is separate, so one point can add up to four lines, the length check
                    ' included.
                    If .breite = 0 Then
                        hDatentest = 1536
                        Fehlerpunkt = "Punkt: " & CStr(.pkz) & ", Geog. Breite fehlt"
                        DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                    End If
                    If .laenge = 0 Then
                        hDatentest = 1537
                        Fehlerpunkt = "Punkt: " & CStr(.pkz) & ", Geog. Länge fehlt"
                        DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                    End If
                    If .hoehe = 0 Then
                        hDatentest = 1538
                        Fehlerpunkt = "Punkt: " & CStr(.pkz) & ", Höhe fehlt"
                        DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                    End If
                End With
            Next
        End If
        '-------------------------------------------------------------------
        'Prüfe Punkt in Punktdatei vorhanden
        For FahrtNr = 1 To GravMessung.colFah.Count
            With GravMessung.colFah(FahrtNr)
                For GeräteNr = 1 To GravMessung.colFah(FahrtNr).colGeräte.Count
                    With GravMessung.colFah(FahrtNr).colGeräte(GeräteNr)
                        For FahrtApNr = 1 To GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen.Count
                            With GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr)


                                'Punktindex in Messungen bestimmen
                                PunktNr = -1
                                ' PunktNr stays -1 when the point is not found. If the point file
                                ' holds duplicate codes, the last match wins. Unknown points reuse
                                ' number 1531, the same as an empty point file.
                                For i = 1 To GravPunkte.colGravPunkte.Count
                                    If GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr).indexP = GravPunkte.colGravPunkte(i).pkz Then
                                        PunktNr = i
                                    End If
                                Next
                                If PunktNr < 0 Then
                                    hDatentest = 1531
                                    Fehlerpunkt = "Punkt: " & GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr).indexP & ", Keine Punktdaten vorhanden"
                                    DruckZeile(datei, strZeit, Fehlerpunkt, Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)
                                End If
                            End With ' GravMessung.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(FahrtApNr)
                        Next FahrtApNr
                    End With ' GravMessung.colFah(FahrtNr).colGeräte(GeräteNr)
                Next GeräteNr
            End With ' GravMessung.colFah(FahrtNr)
        Next FahrtNr
        ' A closing ruler ends the test section even when no errors were written.
        DruckZeile(datei, strZeit, (stLinie), Zeilenzaehler, Zeilen, 1, Seitenzaehler, stLinie, stDoppellinie)

    End Function

    ''' <summary>
    ''' Writes one line per trip and device, in the form "trip,device=mPolynom,n1,n2,n3,n4,"
    ''' followed by "point,time,drift,verb," for each measurement written, so every line ends with a
    ''' comma. With no trips it returns 652 and does not touch the file.
    ''' </summary>
    Private Function PolynomdateiErstellenFahrten(ByVal messdatei As clsGravdatei) As Integer
        'Schreiben der Ergebnisdatei txp vor der Berechnung
        'Tabelle 3: Fahrtendrift-----------------------------------------------------------------------------------------------------
        Dim Fehler As Integer
        Fehler = 0
        Dim strZeile As String = ""
        Dim d As String = ""    'Dient als Zwischenspeicher, bevor er in strZeile zwischengenpeichert wird
        Dim txtobj As New List(Of String)
        If messdatei.colFah.Count = 0 Then
            Fehler = 652
            Return Fehler
        End If
        Try

            'Überschrift
            txtobj.Add("[Auswertung]")
            ' The adjustment mode comes from the radio button: FREI for free, ZWNG otherwise.
            If optAusgleichungFrei.Checked Then
                txtobj.Add("Ausgleichung=FREI")
            Else
                txtobj.Add("Ausgleichung=ZWNG")
            End If
            txtobj.Add("[Messfahrten]")
            For FahrtNr As Integer = 1 To messdatei.colFah.Count
                With messdatei.colFah(FahrtNr)
                    For GeräteNr As Integer = 1 To messdatei.colFah(FahrtNr).colGeräte.Count
                        With messdatei.colFah(FahrtNr).colGeräte(GeräteNr)
                            'Bezeichnung
                            strZeile = messdatei.colFah(FahrtNr).bezeichnung & ","
                            strZeile += messdatei.colFah(FahrtNr).colGeräte(GeräteNr).bezeichnung & "="

                            strZeile += messdatei.colFah(FahrtNr).colGeräte(GeräteNr).mPolynom.ToString & ","

                            ' Each value gets ten decimals, is padded to 20 characters, and has
                            ' its comma replaced by a point for German number formats. For
                            ' example, 0,0123 becomes "0,0123000000", which is 12 characters, then
                            ' 8 spaces plus "0.0123000000".
                            d = CDbl(messdatei.colFah(FahrtNr).colGeräte(GeräteNr).npolynom(1)).ToString("0.0000000000").PadLeft(20).Replace(",", ".")
                            strZeile += d & ","

                            d = CDbl(messdatei.colFah(FahrtNr).colGeräte(GeräteNr).npolynom(2)).ToString("0.0000000000").PadLeft(20).Replace(",", ".")
                            strZeile += d & ","
                            d = CDbl(messdatei.colFah(FahrtNr).colGeräte(GeräteNr).npolynom(3)).ToString("0.0000000000").PadLeft(20).Replace(",", ".")
                            strZeile += d & ","
                            d = CDbl(messdatei.colFah(FahrtNr).colGeräte(GeräteNr).npolynom(4)).ToString("0.0000000000").PadLeft(20).Replace(",", ".")
                            strZeile += d & ","

                            'Messungen der Fahrt abspeichern
                            For ApNr As Integer = 1 To messdatei.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen.Count
                                With messdatei.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(ApNr)
                                    ' Measurements whose status is "0" are left out of the line.
                                    ' All others add four fields.
                                    If .status <> "0" Then
                                        strZeile += .indexP & ","
                                        ' The widths are minimums: 9.5 becomes " 9.50", while a
                                        ' value of 100 or more simply makes the field longer.
                                        d = CDbl(messdatei.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(ApNr).zeit).ToString("0.00").PadLeft(5).Replace(",", ".")
                                        strZeile += d & ","
                                        d = CDbl(messdatei.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(ApNr).drift).ToString("0.0000").PadLeft(7).Replace(",", ".")
                                        strZeile += d & ","
                                        d = CDbl(messdatei.colFah(FahrtNr).colGeräte(GeräteNr).colMessungen(ApNr).verb).ToString("0.0000").PadLeft(7).Replace(",", ".")
                                        strZeile += d & ","

                                    End If
                                End With
                            Next
                            txtobj.Add(strZeile)

                        End With
                    Next GeräteNr
                End With
            Next FahrtNr
            ' Appends and creates the file if needed, so each run adds new sections after any
            ' content from earlier runs. With no Catch, write errors reach the caller, and Finally
            ' only empties the list.
            System.IO.File.AppendAllLines(Polynomdatei, txtobj)
        Finally
            txtobj.Clear()
        End Try
        Return Fehler

    End Function
    ''' <summary>
    ''' Writes a [Punkte] section with one "pkz=value" line per point. Points whose ap is "0" give
    ''' their ergebnis value; all others give their schwere value. Returns 651 for no points, and
    ''' returns 0 without writing when the .txp file does not exist yet.
    ''' </summary>
    Private Function PolynomdateiErstellenPunkte(ByVal punktdatei As ClsGravPunktdatei) As Integer

        Dim Fehler As Integer
        Fehler = 0
        Dim strZeile As String = ""


        Dim txtobj As New List(Of String)
        If punktdatei.colGravPunkte.Count = 0 Then
            Fehler = 651
            Return Fehler
        End If
        If System.IO.File.Exists(Polynomdatei) Then
            Try
                'Punkte der Datei anfügen:
                txtobj.Add("[Punkte]")
                Dim Punkt As clsGravPunkt
                For PunktNr = 1 To punktdatei.colGravPunkte.Count
                    Punkt = punktdatei.colGravPunkte(PunktNr)
                    If Punkt.ap = "0" Then
                        ' Five decimals, padded to 12 characters, with a decimal point: 12.5
                        ' becomes "    12.50000".
                        strZeile = Punkt.ergebnis.ToString("0.00000").PadLeft(12).Replace(",", ".")
                    Else
                        strZeile = Punkt.schwere.ToString("0.00000").PadLeft(12).Replace(",", ".")
                    End If

                    strZeile = Punkt.pkz & "=" & strZeile
                    txtobj.Add(strZeile)
                Next
                System.IO.File.AppendAllLines(Polynomdatei, txtobj)
            Finally
                txtobj.Clear()
            End Try

        End If
        Return Fehler
    End Function

    ''' <summary>
    ''' Writes a [Klaffungen] section with one line per point, using the same empty-data code 651
    ''' and the same skip when the file is missing. Unlike the point writer, it writes the klaffung
    ''' value of every point, whatever its ap is.
    ''' </summary>
    Private Function PolynomdateiErstellenKlaffungen(ByVal punktdatei As ClsGravPunktdatei) As Integer
        Dim Fehler As Integer
        Fehler = 0

        Dim txtobj As New List(Of String)
        If punktdatei.colGravPunkte.Count = 0 Then
            Fehler = 651
            Return Fehler
        End If
        If System.IO.File.Exists(Polynomdatei) Then

            Try
                'Punkte der Datei anfügen:
                txtobj.Add("[Klaffungen]")

                Dim Punkt As clsGravPunkt
                For PunktNr = 1 To punktdatei.colGravPunkte.Count
                    Punkt = punktdatei.colGravPunkte(PunktNr)
                    ' A decimal point, as in the other sections, whatever the culture.
                    txtobj.Add(Punkt.pkz & "=" & Punkt.klaffung.ToString("0.00000").PadLeft(12).Replace(",", "."))
                Next
                System.IO.File.AppendAllLines(Polynomdatei, txtobj)
            Finally
                txtobj.Clear()
            End Try

        End If
        Return Fehler
    End Function
#End Region


#Region "eventhandling"

    ''' <summary>
    ''' The .txp path follows each edit of the result-file name; for example, "ergebnis.txt" becomes
    ''' "ergebnis.txp".
    ''' </summary>
    Private Sub txtErgebnisdatei_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtErgebnisdatei.TextChanged
        Polynomdatei = System.IO.Path.ChangeExtension(txtErgebnisdatei.Text, ".txp")

    End Sub

    Private Sub Verfahrensgrafik_Click(sender As System.Object, e As System.EventArgs) Handles Verfahrensgrafik.Click, VerfahrensgrafikToolStripMenuItem.Click
        ' Opens the map only for loaded data; otherwise it only shows the message.
        If datenSindEingeladen Then
            PrepareUebersichtskarte("Verfahrensgrafik")
            Exit Sub
        End If

        MessageBox.Show("Dateien mussen eingeladen werden!")
    End Sub

    Private Sub Anschlusspunkte_Click(sender As Object, e As EventArgs) Handles Anschlusspunkte.Click
        'Start die Anschlusspunkt-Datendatei 
        If datenSindEingeladen Then
            Dim dlg As New frmAnschlusspunkt(GravPunkte)
            dlg.ShowDialog()
            ' After an edit, the data are first marked as not loaded and then the point data are
            ' refreshed from the point file, with any errors collected in colFehler. The button
            ' then asks for a full reload.
            If dlg.Inhaltchanged Then
                DateienEinlesenSignal()
                GravPunkte.Aktualisiere(txtPunktdatendatei.Text, colFehler)
            End If
            Exit Sub
        End If
        MessageBox.Show("Dateien mussen eingeladen werden!")
    End Sub


    Private Sub Ablesungen_Click(sender As Object, e As EventArgs) Handles Ablesungen.Click
        If datenSindEingeladen Then
            Dim dlg As New frmAblesungen(GravMessung)
            dlg.ShowDialog()
            ' Marks the data as not loaded and saves the edited measurements back to the
            ' measurement file, with any errors collected in colFehler.
            If dlg.Inhaltchanged = True Then
                DateienEinlesenSignal()
                GravMessung.Save(txtMessdatendatei.Text, True, colFehler)
            End If
            Exit Sub
        End If
        MessageBox.Show("Dateien mussen eingeladen werden!")
    End Sub


    Private Sub PrepareUebersichtskarte(Variante As String)

        'Initialisierung des Formulars frmUbersichtskarte für Verfahrensgrafik
        Dim artausgl As Integer = 0

        ' Passes the adjustment mode as a number: 1 for free, 0 otherwise.
        If optAusgleichungFrei.Checked = True Then
            artausgl = 1
        Else
            artausgl = 0
        End If

        frmUebersichtskarte.Punkte = GravPunkte
        frmUebersichtskarte.Datei = GravMessung
        frmUebersichtskarte.Name = glbVerfahrensdatei
        frmUebersichtskarte.WmsAdresse = FrmOptionen.txtWMSDienst.Text
        frmUebersichtskarte.InitialisierungVariante = Variante
        frmUebersichtskarte.artAusgl = artausgl

        ' Show opens the map window without blocking, after all its properties have been set.
        frmUebersichtskarte.Show()
    End Sub


    Private Sub ToolStripButton10_DisplayStyleChanged(sender As System.Object, e As System.EventArgs) Handles ToolStripButton10.DisplayStyleChanged

    End Sub

    ''' <summary>
    ''' Returns True if any reading has Aktiv "1". The loop always visits every reading, and an
    ''' empty collection gives False.
    ''' </summary>
    Private Function PruefenObMindestensEineAblesungEinerMessungAktivIst(objMes As clsGravMessung) As Boolean
        Dim blnVorhanden = False
        For Each objAbl As ClsGravAblesung In objMes.colAblesungen
            If objAbl.Aktiv = "1" Then
                blnVorhanden = True
            End If
        Next
        Return blnVorhanden
    End Function

#End Region



    Private Sub cmdDateienEinlesen_Click(sender As Object, e As EventArgs) Handles cmdDateienEinlesen.Click

        Dim strFehler As String = ""
        strFehler = DateienEinlesen()


        ' Whether the error box appears and the data are reset depends on the count of colFehler,
        ' not on whether the returned text is empty.
        If colFehler.Count > 0 Then
            MsgBox(strFehler, MsgBoxStyle.Critical, "Auswertung")
            DateienEinlesenSignal()
        End If

    End Sub
    ''' <summary>
    ''' Clears the loaded flag that the dialog handlers check, and turns the load button red with a
    ''' prompt so the user reads the files in again.
    ''' </summary>
    Private Sub DateienEinlesenSignal()
        datenSindEingeladen = False
        cmdDateienEinlesen.BackColor = Color.Red
        cmdDateienEinlesen.Enabled = True
        cmdDateienEinlesen.Text = "Dateien einlesen!"
    End Sub
End Class
