''' <summary>
''' Models one gravimeter survey run: its name, observer and validated date and time settings, plus
''' a 1-based Collection of clsGravGerät devices, each holding measurements that in turn hold
''' readings. Korrektur walks the runs of a clsGravdatei, corrects every reading of the matching
''' runs and stores each measurement's mean value and mean time. Gravimeterdrift and Messfahrtdrift
''' clear a Graphics passed in by the caller and draw a chart scaled by maxv mGal over whole-hour
''' time axes derived from the measurement times. Errors are reported by appending text to colFehler
''' and returning a nonzero code, while 0 means success.
''' </summary>
Public Class clsGravFahrt
    Public bezeichnung As String
    ''' <summary>
    ''' Holds the date as text. The datum setter keeps valid input as the converted date rendered
    ''' back to a string and falls back to a fixed default date otherwise.
    ''' </summary>
    Private _datum As String
    Private _zeitbezug As String
    Private _zeitoffset As String
    Public beobachter As String
    Private _gAnzahl As String
    ''' <summary>
    ''' Devices of this run, addressed by 1-based position as indexed access and Remove on a VB
    ''' Collection require.
    ''' </summary>
    Public colGeräte As New Collection

    Public Property datum As String
        Get
            Return _datum
        End Get
        Set(value As String)
            ' IsDate accepts anything VB can parse as a date under the current culture; the CDate
            ' result is turned back into text when stored in the String field, so the stored form
            ' may differ from the input.
            If IsDate(value) Then
                _datum = CDate(value)
            Else
                _datum = "01.01.2000"
            End If
        End Set
    End Property
    Public Property zeitbezug As Integer
        Get
            Return _zeitbezug
        End Get
        Set(value As Integer)
            If IsNumeric(value) Then
                _zeitbezug = value
            Else
                _zeitbezug = 0
            End If
        End Set
    End Property
    Public Property zeitoffset As Integer
        Get
            Return _zeitoffset
        End Get
        Set(value As Integer)
            If IsNumeric(value) Then
                _zeitoffset = value
            Else
                _zeitoffset = 0
            End If
        End Set
    End Property
    Public Property gAnzahl As Integer
        Get
            Return _gAnzahl
        End Get
        Set(value As Integer)
            If IsNumeric(value) Then
                _gAnzahl = value
            Else
                _gAnzahl = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigns the date through the datum property, so an unparseable da yields the default date
    ''' rather than an exception.
    ''' </summary>
    Public Sub Init(na As String, da As String)
        bezeichnung = na
        datum = da
    End Sub

    ''' <summary>
    ''' The new device receives its name and the device count before it is added, then is appended
    ''' at the end.
    ''' </summary>
    Public Sub AddGms(txt As String)
        Dim newGms As New clsGravGerät
        newGms.Init(txt, colGeräte.Count)
        colGeräte.Add(newGms)
    End Sub
    Public Sub DelGms(n As Integer)
        ' n is 1-based; values below 1 or above Count are silently ignored instead of raising an
        ' error.
        If colGeräte.Count >= n And n > 0 Then colGeräte.Remove(n)
    End Sub
    Public Sub DelAllGms()
        colGeräte.Clear()
    End Sub
    ''' <summary>
    ''' Works on the runs in GravMessung.colFah rather than on this instance's own devices,
    ''' restricted to the run named txt, or all runs when txt is empty. The gradiente argument is
    ''' overwritten per measurement; the other options pass unchanged to each reading's Korrektur.
    ''' The first nonzero reading error is returned at once, leaving measurements processed so far
    ''' already updated; otherwise 0.
    ''' </summary>
    Public Function Korrektur(ByRef colFehler As Collection, txt As String, gradiente As Double, luftdruckfaktor As Double, gFaktor As Double, chkFeed As Boolean, chkGez As Boolean, gezeitenkorrart As String, chkDruck As Boolean, chkHoehe As Boolean,
                              GravMessung As clsGravdatei, GravPunkte As ClsGravPunktdatei, GravHT As clsGravHTdatei) As Integer
        For Each objFah As clsGravFahrt In GravMessung.colFah
            If objFah.bezeichnung = txt Or txt = "" Then
                For Each objG As clsGravGerät In objFah.colGeräte
                    For Each objMes As clsGravMessung In objG.colMessungen
                        Dim objABL As ClsGravAblesung
                        Dim wert As Double
                        Dim zeit As Double
                        Dim iFehler As Integer
                        Dim sec As Integer
                        Dim min As Integer
                        Dim std As Integer
                        Dim objP As New clsGravPunkt
                        Dim objHT As New clsGravHT

                        ' The point is looked up by the measurement's point index; a point
                        ' gradient of 0 means none is stored, so the free-air gradient typed in
                        ' the options form is used instead.
                        objP.pkz = objMes.indexP
                        GravPunkte.GetPunkt(objP)
                        If objP.gradiente = 0 Then
                            gradiente = Val(FrmOptionen.txtFreiluftgradiente.Text)
                        Else
                            gradiente = Val(objP.gradiente)
                        End If

                        ' The device's HT block is looked up by device type, device name and the
                        ' run date, then handed to every reading of this measurement.
                        objHT.typ = objG.typ
                        objHT.nummer = objG.bezeichnung
                        objHT.datum = objFah.datum
                        GravHT.GetBlock(objHT)

                        wert = 0
                        zeit = 0
                        For Each objABL In objMes.colAblesungen
                            ' After each reading's correction, its korrWert and its decimal-hour
                            ' time are summed for the averages below.
                            iFehler = objABL.Korrektur(colFehler, objABL.korrWert, gradiente, luftdruckfaktor, gFaktor, chkFeed, chkGez, gezeitenkorrart, chkDruck, chkHoehe, objFah, objG, objMes, objP, objHT)
                            If iFehler <> 0 Then
                                Return iFehler
                            End If
                            wert += objABL.korrWert
                            zeit += objABL.UhrzeitDez
                        Next
                        ' A measurement without readings has no mean value or time and keeps
                        ' its old ones.
                        If objMes.colAblesungen.Count = 0 Then Continue For
                        objMes.wert = wert / objMes.colAblesungen.Count
                        ' 0.0001 h (0.36 s) is added before truncation so a mean stored slightly
                        ' below a whole second still formats correctly, and objMes.zeit keeps this
                        ' shifted value; e.g. readings at 9.25 and 9.75 give 9.5001, split as 9 h,
                        ' 30.006 min, 0.36 s, hence 09:30:00.
                        zeit = zeit / objMes.colAblesungen.Count + 0.0001
                        objMes.zeit = zeit
                        ' Fix drops the fraction at each stage: hours, then the remainder times 60
                        ' as minutes, then seconds, so seconds are truncated, not rounded.
                        std = Fix(zeit)
                        zeit = (zeit - std) * 60
                        min = Fix(zeit)
                        zeit = (zeit - min) * 60
                        sec = Fix(zeit)
                        objMes.zeitHMS = Format(std, "00") & ":" & Format(min, "00") & ":" & Format(sec, "00")
                    Next
                Next
            End If
        Next
        Return 0

    End Function

    ''' <summary>
    ''' Plots, for the devices of objFah named grav1 and grav2, how the difference of their paired
    ''' measurement values changes relative to the first pair. Measurements are paired by position,
    ''' so both devices need equal counts. The y scale spans maxv mGal over the full height,
    ''' labelled from +maxv/2 to -maxv/2.
    ''' </summary>
    Public Function Gravimeterdrift(ByRef colFehler As Collection, ByRef g As Graphics, breite As Integer, hoehe As Integer, objFah As clsGravFahrt, grav1 As String, grav2 As String, GravMessung As clsGravdatei, GravPunkte As ClsGravPunktdatei, GravHT As clsGravHTdatei, maxv As Double, pkz As Boolean) As Integer
        Dim zeitspanne As Double = 6

        'deklaration
        Dim mZeitMin As Double
        Dim mZeitMax As Double
        Dim objGrav1 As New clsGravGerät
        Dim objGrav2 As New clsGravGerät
        Dim objMess As clsGravMessung
        Dim objP As New clsGravPunkt
        Dim objHT As New clsGravHT
        Dim MinZeit As Double = 24
        Dim maxzeit As Double = 0
        Dim mWert1 As Double
        Dim mZeit1 As Double
        Dim mWert2 As Double
        Dim mZeit2 As Double
        Dim Differenz As Double
        Dim diff_alt As Double
        Dim PNr_alt As String = ""
        Dim i As Integer
        Dim text As String
        Dim meldung As String

        'code
        If objFah.colGeräte.Count < 2 Then
            ' With fewer than two devices no comparison is possible; the message is shown to the
            ' user and also recorded in colFehler.
            meldung = "Ein Driftvergleich ist nicht möglich weil die Messfahrt mit nur einem Gravimeter gemessen worden ist"
            MessageBox.Show(meldung)
            colFehler.Add(meldung)
            Return 1
        End If

        ' Each loop stops on the first device whose name matches; grav1 and grav2 may name the
        ' same device.
        For Each objGrav1 In objFah.colGeräte
            If objGrav1.bezeichnung = grav1 Then Exit For
        Next
        For Each objGrav2 In objFah.colGeräte
            If objGrav2.bezeichnung = grav2 Then Exit For
        Next

        If objGrav1 Is Nothing Then
            colFehler.Add("Gravimeter Nr. 1 ist unbekannt")
            Return 1
        End If
        If objGrav2 Is Nothing Then
            colFehler.Add("Gravimeter Nr. 2 ist unbekannt")
            Return 1
        End If

        ' Pairing by index in the drawing loop below needs both devices to have the same number of
        ' measurements.
        If objGrav1.colMessungen.Count <> objGrav2.colMessungen.Count Then
            meldung = "Ein Driftvergleich ist nicht möglich weil die Anzahl der Messungen je Gravimeter nicht übereinstimmt"
            MessageBox.Show(meldung)
            colFehler.Add(meldung)
            Return 1
        End If

        MinZeit = 24
        maxzeit = 0
        For Each objMess In objGrav1.colMessungen
            objMess.GetMinMaxZeit(mZeitMin, mZeitMax)
            If mZeitMin < MinZeit Then MinZeit = mZeitMin
            If mZeitMax > maxzeit Then maxzeit = mZeitMax
        Next

        ' Widens the measured span to whole hours, one before and up to two after; e.g. times from
        ' 8.3 to 14.6 h give MinZeit 7, maxzeit 16 and a 9 h span, with grid lines labelled 08:00
        ' to 16:00.
        MinZeit = Int(MinZeit - 1)
        maxzeit = Int(maxzeit + 2)
        zeitspanne = maxzeit - MinZeit

        'Initialisierung
        g.Clear(Color.White)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim breit As Integer = breite
        Dim hoeh As Integer = hoehe

        'Balken schreiben
        g.DrawString("GalileoED Gravimeterdriftdifferenzen " & objGrav1.bezeichnung & " und " & objGrav2.bezeichnung & " bei Messfahrt " & objFah.bezeichnung & ", Skalenbereich: " & Format(maxv / 2, "0.00") & " mGal", New Font("Verdana", 14), New SolidBrush(Color.Black), 4, 4)

        'achsenraster zeichen
        Dim pen As New Pen(Color.Silver)
        pen.Width = 1
        pen.DashStyle = Drawing2D.DashStyle.Dash
        Dim font As New Font("MS Sans Serif", 8)

        For i = 1 To 19
            g.DrawLine(pen, 0, i * hoeh \ 20, breit, i * hoeh \ 20)
            text = Format(maxv / 2 - maxv / 20 * i, "0.000 mGal")
            g.DrawString(text, font, New SolidBrush(Color.Black), 4, i * hoeh \ 20)
        Next

        ' One vertical line per whole hour; the \ operator is integer division, so positions land
        ' on whole pixels.
        For i = 1 To zeitspanne
            g.DrawLine(pen, i * breit \ zeitspanne, 35, i * breit \ zeitspanne, hoeh)
            text = Format(MinZeit + i, "00") & ":00"
            g.DrawString(text, font, New SolidBrush(Color.Black), i * breit \ zeitspanne, hoeh - hoeh \ 20)
        Next

        'messwerte zeichnen
        objMess = objGrav1.colMessungen(1)
        objMess.GetWertZeit(mWert1, mZeit1)
        objMess = objGrav2.colMessungen(1)
        objMess.GetWertZeit(mWert2, mZeit2)
        ' The first pair's difference becomes the zero line, so the curve starts at mid-height and
        ' shows only the change in difference.
        diff_alt = mWert1 - mWert2
        Dim xa As Integer
        Dim ya As Integer
        Dim xm As Integer
        Dim ym As Integer
        For i = 1 To objGrav1.colMessungen.Count
            objMess = objGrav1.colMessungen(i)
            objMess.GetWertZeit(mWert1, mZeit1)
            objMess = objGrav2.colMessungen(i)
            objMess.GetWertZeit(mWert2, mZeit2)
            ' x is the mean time of the two paired measurements mapped onto the hour axis; y sits
            ' at mid-height minus hoeh/maxv pixels per mGal of change, so a larger difference
            ' plots higher. E.g. hoeh 600, maxv 1 and a change of +0.1 mGal give y = 300 - 60 =
            ' 240.
            xa = ((mZeit1 + mZeit2) / 2 - MinZeit) / zeitspanne * breit
            ya = hoeh / 2 - hoeh * (mWert1 - mWert2 - diff_alt) / maxv
            ' Drawing lags one point behind: the first pair is only remembered, and each later
            ' pair draws the segment from the previous point, then that previous point's marker
            ' and label over the line.
            If i = 1 Then
                xm = xa
                ym = ya
                Differenz = mWert1 - mWert2 - diff_alt
                PNr_alt = objMess.indexP
            Else

                'messwerte verbinden
                g.DrawLine(New Pen(Color.Blue, 2), xm, ym, xa, ya)
                g.FillEllipse(New SolidBrush(Color.White), xm - 4, ym - 4, 8, 8)
                g.DrawEllipse(New Pen(Color.Blue, 2), xm - 4, ym - 4, 8, 8)


                'punktnummern zeichnen
                If pkz = True Then
                    ' A label goes above the marker when the next point lies lower on screen and
                    ' below it otherwise, keeping the text off the outgoing segment. PNr_alt comes
                    ' from the second device's measurement, the last one assigned to objMess.
                    If ya > ym Then
                        g.DrawString(PNr_alt, New Font("MS Sans Serif", 8), New SolidBrush(Color.Blue), xm + 4, ym - 28)
                        g.DrawString(Format(Val(Differenz), "0.000") & " mGal", New Font("MS Sans Serif", 8), New SolidBrush(Color.Blue), xm + 4, ym - 16)
                    Else
                        g.DrawString(PNr_alt, New Font("MS Sans Serif", 8), New SolidBrush(Color.Blue), xm + 4, ym + 4)
                        g.DrawString(Format(Val(Differenz), "0.000") & " mGal", New Font("MS Sans Serif", 8), New SolidBrush(Color.Blue), xm + 4, ym + 16)
                    End If
                End If
            End If
            xm = xa
            ym = ya
            Differenz = mWert1 - mWert2 - diff_alt
            PNr_alt = objMess.indexP
        Next
        ' After the loop xm, ym equal xa, ya, so this draws the last point's marker and label;
        ' with a single measurement that point is the only one drawn.
        g.DrawLine(New Pen(Color.Blue, 2), xm, ym, xa, ya)
        g.FillEllipse(New SolidBrush(Color.White), xm - 4, ym - 4, 8, 8)
        g.DrawEllipse(New Pen(Color.Blue, 2), xm - 4, ym - 4, 8, 8)
        If pkz = True Then
            If ya > ym Then
                g.DrawString(PNr_alt, New Font("MS Sans Serif", 8), New SolidBrush(Color.Blue), xm + 4, ym - 28)
                g.DrawString(Format(Val(Differenz), "0.000") & " mGal", New Font("MS Sans Serif", 8), New SolidBrush(Color.Blue), xm + 4, ym - 16)
            Else
                g.DrawString(PNr_alt, New Font("MS Sans Serif", 8), New SolidBrush(Color.Blue), xm + 4, ym + 4)
                g.DrawString(Format(Val(Differenz), "0.000") & " mGal", New Font("MS Sans Serif", 8), New SolidBrush(Color.Blue), xm + 4, ym + 16)
            End If
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Plots one device's measurements grouped by point: each distinct point index gets its own
    ''' horizontal band, and its repeated measurements are joined by a line whose height shows the
    ''' change from that point's first value. Markers are labelled with the point number and first
    ''' value, then with each change against the previously labelled measurement and its rate per
    ''' hour. rand is the percentage of the height kept free at top and bottom.
    ''' </summary>
    Public Function Messfahrtdrift(ByRef colFehler As Collection, ByRef g As Graphics, breite As Integer, hoehe As Integer, objFah As clsGravFahrt, grav As String, GravMessung As clsGravdatei, GravPunkte As ClsGravPunktdatei, GravHT As clsGravHTdatei, maxv As Double, rand As Double, pkz As Boolean) As Integer
        'überschrift/Titel

        Dim zeitspanne As Double = 6
        'deklaration
        Dim mZeitMin As Double
        Dim mZeitMax As Double
        Dim i As Integer
        Dim j As Integer
        Dim xa As Integer
        Dim pkrand As Integer
        Dim pkcoll As New Collection
        Dim objGrav As New clsGravGerät
        Dim objMess As New clsGravMessung
        Dim objP As New clsGravPunkt
        Dim objHT As New clsGravHT
        Dim MinZeit As Double = 24
        Dim maxzeit As Double = 0
        Dim mWert As Double
        Dim mWert_org As Double
        Dim mZeit As Double
        Dim mZeit1 As Double
        Dim xm As Integer
        Dim ym As Integer
        Dim diff_alt As Double
        Dim driftneu As Double
        Dim driftrate As Double
        Dim text As String
        'code

        For Each objGrav In objFah.colGeräte
            If objGrav.bezeichnung = grav Then Exit For
        Next

        If objGrav Is Nothing Then
            colFehler.Add("Gravimeter ist unbekannt")
            Return 1
        End If

        MinZeit = 24
        maxzeit = 0
        For Each objMess In objGrav.colMessungen
            objMess.GetMinMaxZeit(mZeitMin, mZeitMax)
            If mZeitMin < MinZeit Then MinZeit = mZeitMin
            If mZeitMax > maxzeit Then maxzeit = mZeitMax
        Next

        MinZeit = Int(MinZeit - 1)
        maxzeit = Int(maxzeit + 2)
        zeitspanne = maxzeit - MinZeit

        'Initialisierung
        g.Clear(Color.White)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim breit As Integer = breite
        Dim hoeh As Integer = hoehe

        'Balken schreiben
        g.DrawString("GalileoED, Driftverhalten des Gravimeters: " & objGrav.bezeichnung & " bei Messfahrt: " & objFah.bezeichnung & ", Skalenbereich: " & Format(maxv, "0.00") & " mGal", New Font("Verdana", 14), New SolidBrush(Color.Black), 4, 4)

        'achsenraster zeichen
        Dim pen As New Pen(Color.Silver)
        pen.Width = 1
        pen.DashStyle = Drawing2D.DashStyle.Dash
        Dim font As New Font("MS Sans Serif", 8)

        'horizontale achsenteilung
        Dim schrittweite As Integer = hoeh / 100 * (100 - 2 * rand)
        ' The 11 grid lines are spaced evenly between the rand margins; e.g. hoeh 600 and rand 10
        ' give a 60 pixel margin and schrittweite 480, so lines at 60, 108, … 540.
        For i = 0 To 10
            pkrand = hoeh / 100 * rand
            pkrand = pkrand + schrittweite * i / 10
            g.DrawLine(pen, 0, pkrand, breit, pkrand)
            text = Format(maxv / 2 - maxv / 20 * i, "0.000 mGal")
            g.DrawString(text, font, New SolidBrush(Color.Black), 4, pkrand)
        Next

        'vertikale achsenteilung
        For i = 1 To zeitspanne
            g.DrawLine(pen, i * breit \ zeitspanne, 35, i * breit \ zeitspanne, hoeh)
            text = Format(MinZeit + i, "00") & ":00"
            g.DrawString(text, font, New SolidBrush(Color.Black), i * breit \ zeitspanne, 35)
        Next

        'messwerte zeichnen
        For Each objMess In objGrav.colMessungen
            ' pkcoll keeps each point index once, keyed by itself, in order of first appearance;
            ' that order fixes which band each point gets.
            If pkcoll.Contains(objMess.indexP) = False Then pkcoll.Add(objMess.indexP, objMess.indexP)
        Next
        For i = 1 To pkcoll.Count
            j = 0
            For Each objMess In objGrav.colMessungen
                If objMess.indexP = pkcoll(i) Then
                    j = j + 1
                    objMess.GetWertZeit(mWert_org, mZeit)
                    If j = 1 Then mWert = mWert_org
                    xa = (mZeit - MinZeit) / zeitspanne * breit
                    pkrand = hoeh / 100 * rand
                    ' Point i gets band i-1 of pkcoll.Count-1 bands. A single distinct point stays
                    ' on the top band.
                    pkrand = pkrand + schrittweite / Math.Max(pkcoll.Count - 1, 1) * (i - 1)
                    ' Rises by hoeh/maxv pixels per mGal above this point's first value; e.g. hoeh
                    ' 600, maxv 2 and a value 0.05 mGal above the first lift the marker by 15
                    ' pixels.
                    pkrand = pkrand - hoeh / maxv * (mWert_org - mWert)
                    ' Lines join consecutive measurements of the same point only, since xm and ym
                    ' hold the previous match's position.
                    If j > 1 Then g.DrawLine(New Pen(Color.Blue, 2), xm, ym, xa, pkrand)
                    xm = xa
                    ym = pkrand
                End If
            Next

        Next
        ' A second pass recomputes the same positions so markers and labels are drawn over all
        ' connecting lines.
        For i = 1 To pkcoll.Count 'alle zur nummer passende daten schreiben
            j = 0
            For Each objMess In objGrav.colMessungen
                If objMess.indexP = pkcoll(i) Then
                    j = j + 1
                    objMess.GetWertZeit(mWert_org, mZeit)
                    If j = 1 Then mWert = mWert_org
                    xa = (mZeit - MinZeit) / zeitspanne * breit
                    pkrand = hoeh / 100 * rand
                    pkrand = pkrand + schrittweite / Math.Max(pkcoll.Count - 1, 1) * (i - 1)
                    pkrand = pkrand - hoeh / maxv * (mWert_org - mWert)
                    ' diff_alt and mZeit1 hold the previously labelled measurement's value and
                    ' time, so driftneu is the change since then and driftrate that change per
                    ' hour; e.g. +0.030 mGal over 1.5 h gives 0.020 mGal/h.
                    driftneu = mWert_org - diff_alt
                    driftrate = driftneu / Math.Abs(mZeit - mZeit1)
                    g.FillEllipse(New SolidBrush(Color.White), xa - 4, pkrand - 4, 8, 8)
                    g.DrawEllipse(New Pen(Color.Blue, 2), xa - 4, pkrand - 4, 8, 8)
                    If pkz = True Then
                        ' The first measurement of a point shows its point number and raw value
                        ' left of the marker; later ones show change and rate to the right, above
                        ' when the marker sits higher than the previous one and below otherwise.
                        If j = 1 Then ' punktnummer schreiben
                            g.DrawString(objMess.indexP, New Font("MS Sans Serif", 8), Brushes.Blue, xa - 60, pkrand - 28)
                            g.DrawString(Format(Val(mWert_org), "0.000"), New Font("MS Sans Serif", 8), Brushes.Blue, xa - 60, pkrand - 16)
                        Else
                            If pkrand < ym Then
                                g.DrawString(Format(Val(driftneu), "0.000") & " absolut", New Font("MS Sans Serif", 8), Brushes.Blue, xa + 4, pkrand - 28)
                                g.DrawString(Format(Val(driftrate), "0.000") & " mGal/h", New Font("MS Sans Serif", 8), Brushes.Blue, xa + 4, pkrand - 16)
                            Else
                                g.DrawString(Format(Val(driftneu), "0.000") & " absolut", New Font("MS Sans Serif", 8), Brushes.Blue, xa + 4, pkrand + 4)
                                g.DrawString(Format(Val(driftrate), "0.000") & " mGal/h", New Font("MS Sans Serif", 8), Brushes.Blue, xa + 4, pkrand + 16)
                            End If
                        End If
                        ' Remembers this measurement's position, value and time for the next
                        ' label; this happens only when labels are drawn.
                        xm = xa
                        ym = pkrand

                        diff_alt = mWert_org
                        mZeit1 = mZeit
                    End If

                End If
            Next
        Next
        Return 0
    End Function

End Class
