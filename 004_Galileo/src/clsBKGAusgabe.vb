' Writes one semicolon-separated row per point to a results file, appending to it and creating it
' first if it is missing. For each point of the point file, every trip, device and measurement of
' the measurement file is scanned for measurements whose point index equals the point number. The
' first reading of the first such measurement supplies the row's point data and trip date. The
' total of matching measurements goes into the last column.
Imports System.IO

Public Class clsBKGAusgabe

    Sub New(path As String, pkt As ClsGravPunktdatei, messdatei As clsGravdatei)
        Dim ausgabe As String = ""

        '########### Erfolgt, wenn Datei nicht vorhanden ############
        If File.Exists(path) = False Then
            ' Dispose releases the handle from File.Create so the StreamWriter below can open the
            ' same file.
            File.Create(path).Dispose()
        End If

        ' Appends, so earlier results stay and the header goes only into an empty file.
        Using writer As New StreamWriter(path, True)

            ' The length is read after the writer opens but before anything is written, so it
            ' shows whether the file was empty beforehand.
            Dim fiAusgabe = New FileInfo(path)
            If fiAusgabe.Length = 0 Then
                writer.WriteLine(";;Position;;")
                writer.WriteLine("Punktnummer;Datum;Ost [m];Nord [m];ellip. Höhe [m];Schwere [mGal];Anzahl der Messungen")
            End If

            Dim firstline As Boolean = True
            Dim anzMessungen As Integer = 0

            For Each punkt As clsGravPunkt In pkt.colGravPunkte
                firstline = True
                ' These are reset for each point so counts and text never carry over from the
                ' previous point.
                anzMessungen = 0
                ausgabe = ""
                For Each fahrt As clsGravFahrt In messdatei.colFah
                    For Each gerät As clsGravGerät In fahrt.colGeräte
                        For Each messung As clsGravMessung In gerät.colMessungen
                            ' anzMessungen counts matching measurements, not readings: two matches
                            ' with three readings each give 2.
                            If punkt.pkz = messung.indexP Then
                                anzMessungen += 1
                                For Each ablesung As ClsGravAblesung In messung.colAblesungen
                                    If firstline = True Then
                                        ausgabe = punkt.pkz & ";"
                                        ausgabe &= fahrt.datum & ";"
                                        ' Rechtswert needs at least 12 characters and Hochwert at
                                        ' least 11, or Substring throws; characters 3 to 12 of
                                        ' Rechtswert are kept.
                                        ausgabe &= punkt.Rechtswert.Substring(2, 10) & ";"
                                        ausgabe &= punkt.Hochwert.Substring(0, 11) & ";"
                                        ausgabe &= punkt.hoehe.ToString("0.000") & ";"
                                        ' Points whose ap equals "0" report ergebnis, and all
                                        ' others report schwere.
                                        If punkt.ap = "0" Then
                                            ausgabe &= punkt.ergebnis.ToString("0.000") & ";"
                                        Else
                                            ausgabe &= punkt.schwere.ToString("0.000") & ";"
                                        End If
                                    End If
                                    ' Later readings and matches leave the row unchanged, so a
                                    ' match without readings is counted but builds no text.
                                    firstline = False
                                Next
                            End If
                        Next
                    Next
                Next
                ' Only points with point data from a matching reading get a row.
                If ausgabe <> "" Then
                    ausgabe &= anzMessungen.ToString
                    writer.WriteLine(ausgabe)
                End If
            Next
        End Using
    End Sub

End Class
