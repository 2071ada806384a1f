' Holds one measuring trip with its date, its time settings and a collection of gravimeters. Each
' gravimeter owns its measurements, and each measurement owns its readings. Korrektur walks the
' trips of a passed file, looks up each measurement's station and the correction block for
' gravimeter and trip date, and hands both to every reading's own correction. Gravimeterdrift and
' Messfahrtdrift draw hour-by-mGal charts onto a passed Graphics: the first plots the difference
' between two gravimeters measurement by measurement, the second the values of one gravimeter
' grouped by station. Both return 0 after drawing and 1 after adding an error text to colFehler.
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Class clsGravFahrt

    Public bezeichnung As String
    Private _datum As String
    ''' <summary>
    ''' The three numeric settings are kept as strings. Their properties convert them with CInt on
    ''' read and store the Integer's text on write.
    ''' </summary>
    Private _zeitbezug As String
    Private _zeitoffset As String
    Public beobachter As String
    Private _gAnzahl As String

    ''' <summary>
    ''' Gravimeters of this trip as clsGravGerät objects, indexed from 1 in insertion order; DelGms
    ''' removes by that position.
    ''' </summary>
    Public colGeräte As New Collection

    Public Property datum() As String
        Get
            datum = _datum
        End Get
        Set(ByVal Value As String)
            ' A value IsDate accepts is parsed by CDate and stored back as text in the current
            ' culture's date format. Any other value becomes 01.01.2000, so after an assignment
            ' the field always holds a date text.
            If IsDate(Value) Then
                _datum = CDate(Value)
            Else
                _datum = "01.01.2000"
            End If

        End Set
    End Property
    Public Property zeitbezug() As Integer
        Get
            zeitbezug = CInt(_zeitbezug)
        End Get
        Set(ByVal Value As Integer)
            If IsNumeric(Value) Then
                _zeitbezug = Value
            Else
                _zeitbezug = 0
            End If
        End Set
    End Property
    Public Property zeitoffset() As Integer
        Get
            zeitoffset = CInt(_zeitoffset)
        End Get
        Set(ByVal Value As Integer)
            If IsNumeric(Value) Then
                _zeitoffset = Value
            Else
                _zeitoffset = 0
            End If
        End Set
    End Property

    Public Property gAnzahl() As Integer
        Get
            gAnzahl = CInt(_gAnzahl)
        End Get
        Set(ByVal Value As Integer)
            If IsNumeric(Value) Then
                _gAnzahl = Value
            Else
                _gAnzahl = 0
            End If
        End Set
    End Property

    Sub Init(ByVal na As String, ByVal da As String)
        'Setzt Namen der GravMesskampagne (Fahrt-Abschnitt)
        ' und Datum des Beginns der GravMesskampagne (Fahrt-Abschnitt)
        bezeichnung = na
        ' Goes through the datum property, so an invalid date text becomes 01.01.2000.
        datum = da
    End Sub

    'Erzeugt ein Gravimeter und fügt es in die Collection ein   
    Public Sub AddGms(ByVal strBezeichnung As String)

        Dim objGerät As New clsGravGerät

        ' The new gravimeter starts with strBezeichnung as both index and name, and with type LCR.
        objGerät.Init(strBezeichnung, colGeräte.Count)
        ' Collection positions start at 1, so after the add this gravimeter is item Count; the
        ' Count passed to Init is not used by clsGravGerät.Init.
        colGeräte.Add(objGerät)

        ' Only drops the local reference; the collection keeps the gravimeter.
        objGerät = Nothing

    End Sub


    'Löst ein Gravimeter aus der Collection
    Public Sub DelGms(ByVal n As Integer)

        ' n is a 1-based position. Zero, negative or too large values are ignored without an
        ' error, and removing shifts later gravimeters down by one.
        If colGeräte.Count >= n And n > 0 Then colGeräte.Remove(n)

    End Sub


    'Löst alle Gravimeter aus der Collection
    Public Sub DelAllGms()

        colGeräte.Clear()

    End Sub

    ''' <summary>
    ''' Walks the trips of GravMessung, not this instance; an empty strFahrt selects every trip. The
    ''' gradiente argument is overwritten for every measurement before use.
    ''' </summary>
    Public Sub Korrektur(ByRef colFehler As Collection, ByVal strFahrt As String, _
                        ByVal gradiente As Double, _
                        ByVal luftdruckfaktor As Double, _
                        ByVal gezeitenreduktion As Boolean, _
                        ByVal gezeitenkorrart As String, _
                        ByVal gFaktor As Double, _
                        ByVal GravMessung As clsGravdatei, _
                        ByVal GravPunkte As ClsGravPunktdatei, _
                        ByVal GravHT As clsGravHTdatei)

        Dim objGFahrt As clsGravFahrt
        Dim objGGerät As clsGravGerät
        Dim objGMessung As clsGravMessung
        Dim objGAblesung As ClsGravAblesung

        For Each objGFahrt In GravMessung.colFah
            If objGFahrt.bezeichnung = strFahrt Or strFahrt = "" Then
                For Each objGGerät In objGFahrt.colGeräte
                    For Each objGMessung In objGGerät.colMessungen

                        ' Fresh point and block objects for each measurement, so each lookup
                        ' starts from an empty object rather than from the previous measurement's.
                        Dim objGPunkt As New clsGravPunkt
                        Dim objGHT As New clsGravHT

                        ' GetPunkt receives the point with only pkz set to the measurement's
                        ' station, and its gradiente is read right after.
                        objGPunkt.pkz = objGMessung.indexP
                        GravPunkte.GetPunkt(objGPunkt)
                        ' A station without its own gradient uses the free-air gradient typed in
                        ' the options form. Commas become dots because Val reads only a dot as
                        ' decimal point: "0,3086" gives 0, but "0.3086" gives 0.3086.
                        If objGPunkt.gradiente = "" Then
                            gradiente = Val(My.Forms.FrmOptionen.txtFreiluftgradiente.Text.Replace(",", "."))
                        Else
                            gradiente = Val(objGPunkt.gradiente.Replace(",", "."))
                        End If

                        ' The correction block is chosen by gravimeter type, gravimeter name as
                        ' number, and the trip's date. The typ setter of clsGravHT stores LCR
                        ' whatever is passed.
                        objGHT.typ = objGGerät.typ
                        objGHT.nummer = objGGerät.bezeichnung
                        objGHT.datum = objGFahrt.datum
                        GravHT.GetBlock(objGHT)

                        ' Every reading of the measurement is corrected with the same gradient,
                        ' point and block. Its own korrWert is passed along with the trip,
                        ' gravimeter and measurement it belongs to.
                        For Each objGAblesung In objGMessung.colAblesungen
                            objGAblesung.Korrektur(colFehler, gradiente, _
                                                    luftdruckfaktor, gFaktor, _
                                                    gezeitenreduktion, gezeitenkorrart, _
                                                    objGAblesung.korrWert, _
                                                    objGFahrt, _
                                                    objGGerät, _
                                                    objGMessung, _
                                                    objGPunkt, _
                                                    objGHT)
                        Next

                    Next
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Draws the drift difference of gravimeters grav1 and grav2 on trip objFah. breite and hoehe
    ''' give the drawing size, maxv is the mGal span of the vertical axis, and pkz adds station name
    ''' and difference beside each point. The two gravimeters' measurements are paired by position,
    ''' so both must hold the same count. GravMessung, GravPunkte and GravHT are not read here.
    ''' </summary>
    Public Function Gravimeterdrift(ByRef colFehler As Collection, _
                                    ByRef g As Graphics, _
                                    ByVal breite As Integer, _
                                    ByVal hoehe As Integer, _
                                    ByVal objFah As clsGravFahrt, _
                                    ByVal grav1 As String, _
                                    ByVal grav2 As String, _
                                    ByVal GravMessung As clsGravdatei, _
                                    ByVal GravPunkte As ClsGravPunktdatei, _
                                    ByVal GravHT As clsGravHTdatei, _
                                    ByVal maxv As Double, _
                                    ByVal pkz As Boolean _
                                    ) As Integer

        Dim anzStunden As Double = 6
        Dim min, max, minzeit, maxzeit, dif As Double
        Dim wert1, zeit1, wert2, zeit2 As Double
        Dim versatz As Double = 0
        Dim indexp As String = ""
        Dim i, px, py, ppx, ppy As Integer
        Dim text As String
        Dim objGMessung As clsGravMessung
        Dim objGGerät1 As New clsGravGerät
        Dim objGGerät2 As New clsGravGerät
        Dim objGPunkt As New clsGravPunkt
        Dim objGHT As New clsGravHT


        ' All checks come before any drawing, so on a return of 1 the Graphics is left untouched.
        If objFah.colGeräte.Count < 2 Then
            text = "Ein Driftvergleich ist nicht möglich weil die Messfahrt mit nur einem Gravimeter gemessen worden ist"
            MessageBox.Show(text)
            colFehler.Add(text)
            Gravimeterdrift = 1
            Exit Function
        End If

        For Each objGGerät1 In objFah.colGeräte
            If objGGerät1.bezeichnung = grav1 Then Exit For
        Next
        For Each objGGerät2 In objFah.colGeräte
            If objGGerät2.bezeichnung = grav2 Then Exit For
        Next

        ' Without a match the loop variables keep the last gravimeter, so the names decide.
        If objGGerät1 Is Nothing OrElse objGGerät1.bezeichnung <> grav1 Then
            colFehler.Add("Gravimeter Nr. 1 ist unbekannt")
            Gravimeterdrift = 1
            Exit Function
        ElseIf objGGerät2 Is Nothing OrElse objGGerät2.bezeichnung <> grav2 Then
            colFehler.Add("Gravimeter Nr. 2 ist unbekannt")
            Gravimeterdrift = 1
            Exit Function
        End If

        If objGGerät1.colMessungen.Count <> objGGerät2.colMessungen.Count Then
            text = "Ein Driftvergleich ist nicht möglich weil die Anzahl der Messungen je Gravimeter nicht übereinstimmt"
            MessageBox.Show(text)
            colFehler.Add(text)
            Gravimeterdrift = 1
            Exit Function
        End If

        ' Start values lie outside any reading time, so the first measurement sets both; times are
        ' treated as hours of the day.
        minzeit = 24
        maxzeit = 0

        ' Only gravimeter 1's reading times set the axis range.
        For Each objGMessung In objGGerät1.colMessungen
            objGMessung.GetMinMaxZeit(min, max)
            If min < minzeit Then minzeit = min
            If max > maxzeit Then maxzeit = max
        Next

        ' One hour of margin before and two after, cut to whole hours. Example: readings from 8.3
        ' h to 15.7 h give minzeit 7, maxzeit 17 and anzStunden 10 hourly columns.
        minzeit = Int(minzeit - 1)
        maxzeit = Int(maxzeit + 2)
        anzStunden = maxzeit - minzeit

        ' Clears the whole surface to white, so an earlier chart drawn on g disappears.
        g.Clear(Color.White)
        g.SmoothingMode = SmoothingMode.HighQuality

        Dim px0 As Integer = breite
        Dim py0 As Integer = hoehe - 50 - 30 - 30 - 30
        g.DrawString("GalileoED Gravimeterdriftdifferenzen " & _
        objGGerät1.bezeichnung & " und " & objGGerät2.bezeichnung & " bei Messfahrt " & objFah.bezeichnung _
        , New Font("Verdana", 14), New SolidBrush(Color.Black), 4, 54)
        Dim gitterStift As New Pen(Color.Silver)
        gitterStift.Width = 1
        gitterStift.DashStyle = Drawing2D.DashStyle.Dash
        Dim gitterSchrift As New Font("MS Sans Serif", 8)
        For i = 0 To 20
            g.DrawLine(gitterStift, 0, 80 + i * py0 \ 20, px0, 80 + i * py0 \ 20)
            text = Format(maxv / 2 - maxv / 20 * i, "0.000 mGal")
            g.DrawString(text, gitterSchrift, New SolidBrush(Color.Black), 4, 80 + i * py0 \ 20)
        Next
        ' One dashed column per hour: column i stands for hour minzeit + i at x = i * px0 /
        ' anzStunden, so px0 1000 with 10 hours puts columns 100 pixels apart. The \ operator
        ' converts its operands to whole numbers before dividing.
        For i = 1 To CInt(anzStunden)
            g.DrawLine(gitterStift, i * px0 \ anzStunden, 80, i * px0 \ anzStunden, 80 + py0)
            text = Format(minzeit + i, "00") & ":00"
            g.DrawString(text, gitterSchrift, New SolidBrush(Color.Black), i * px0 \ anzStunden, 80)
        Next

        ' The first pair's difference is removed from every pair, so the curve starts at 0 and
        ' shows only how the difference changes. Example: first values 5.120 and 3.870 give
        ' versatz 1.250, so a later pair of 5.200 and 3.900 plots at 0.050.
        objGMessung = CType(objGGerät1.colMessungen(1), clsGravMessung)
        objGMessung.GetWertZeit(wert1, zeit1)
        objGMessung = CType(objGGerät2.colMessungen(1), clsGravMessung)
        objGMessung.GetWertZeit(wert2, zeit2)
        versatz = wert1 - wert2

        For i = 1 To objGGerät1.colMessungen.Count
            objGMessung = CType(objGGerät1.colMessungen(i), clsGravMessung)
            objGMessung.GetWertZeit(wert1, zeit1)
            objGMessung = CType(objGGerät2.colMessungen(i), clsGravMessung)
            objGMessung.GetWertZeit(wert2, zeit2)
            ' x is the mean of both reading times. y moves py0 pixels for a difference of maxv
            ' mGal, upwards for a positive difference. The points are drawn at 50 + py and the grid
            ' starts at 80, so 30 more puts a difference of 0 on the grid's 0.000 line.
            px = CInt(((zeit1 + zeit2) / 2 - minzeit) / anzStunden * px0)
            py = CInt(30 + py0 / 2 - py0 * (wert1 - wert2 - versatz) / maxv)

            ' Each later pass draws the segment to the current point, then the previous point's
            ' marker and labels, so a marker lies on top of both segments touching it. The first
            ' point has no predecessor and is only remembered.
            If i = 1 Then
                ppx = px
                ppy = py
                dif = wert1 - wert2 - versatz
                indexp = objGMessung.indexP
            Else
                g.DrawLine(New Pen(Color.Blue, 2), ppx, 50 + ppy, px, 50 + py)

                g.FillEllipse(New SolidBrush(Color.White), ppx - 4, 50 + ppy - 4, 8, 8)
                g.DrawEllipse(New Pen(Color.Blue, 2), ppx - 4, 50 + ppy - 4, 8, 8)

                If pkz Then
                    ' Screen y grows downwards. When the next point lies lower, the labels go
                    ' above the previous point, otherwise below it, keeping them off the segment.
                    If py > ppy Then
                        g.DrawString(indexp, _
                                    New Font("MS Sans Serif", 8), _
                                    New SolidBrush(Color.Blue), ppx + 4, 50 + ppy - 28)
                        g.DrawString(Format(Val(dif), "0.000") & " mGal", _
                                    New Font("MS Sans Serif", 8), _
                                    New SolidBrush(Color.Blue), ppx + 4, 50 + ppy - 16)

                    Else
                        g.DrawString(indexp, _
                                       New Font("MS Sans Serif", 8), _
                                       New SolidBrush(Color.Blue), ppx + 4, 50 + ppy + 4)
                        g.DrawString(Format(Val(dif), "0.000") & " mGal", _
                                       New Font("MS Sans Serif", 8), _
                                       New SolidBrush(Color.Blue), ppx + 4, 50 + ppy + 16)
                    End If
                End If

            End If

            ' The point, its difference and its station are remembered for the next pass, which
            ' draws its marker and labels.
            ppx = px
            ppy = py
            dif = wert1 - wert2 - versatz
            ' objGMessung is gravimeter 2's measurement here, so the label shows that
            ' measurement's station.
            indexp = objGMessung.indexP
        Next
        ' After the loop ppx and ppy equal px and py, so this line joins the last point to itself,
        ' and the calls below mark and label that point.
        g.DrawLine(New Pen(Color.Blue, 2), ppx, 50 + ppy, px, 50 + py)

        g.FillEllipse(New SolidBrush(Color.White), ppx - 4, 50 + ppy - 4, 8, 8)
        g.DrawEllipse(New Pen(Color.Blue, 2), ppx - 4, 50 + ppy - 4, 8, 8)

        If pkz Then
            If py > ppy Then
                g.DrawString(indexp, _
                            New Font("MS Sans Serif", 8), _
                            New SolidBrush(Color.Blue), ppx + 4, 50 + ppy - 28)
                g.DrawString(Format(Val(dif), "0.000") & " mGal", _
                            New Font("MS Sans Serif", 8), _
                            New SolidBrush(Color.Blue), ppx + 4, 50 + ppy - 16)

            Else
                g.DrawString(indexp, _
                               New Font("MS Sans Serif", 8), _
                               New SolidBrush(Color.Blue), ppx + 4, 50 + ppy + 4)
                g.DrawString(Format(Val(dif), "0.000") & " mGal", _
                               New Font("MS Sans Serif", 8), _
                               New SolidBrush(Color.Blue), ppx + 4, 50 + ppy + 16)
            End If
        End If

        Gravimeterdrift = 0

    End Function


    ''' <summary>
    ''' Draws the readings of gravimeter grav on trip objFah, one row per station in first-seen
    ''' order, with time across and each value's change from the station's first reading going
    ''' upwards. rand is the top and bottom margin in percent of the chart height, and maxv is the
    ''' mGal worth of py0 pixels. Lines are drawn in one pass and markers with labels in a second,
    ''' so markers lie on top. gezeitenreduktion, GravMessung, GravPunkte and GravHT are not read
    ''' here.
    ''' </summary>
    Public Function Messfahrtdrift(ByRef colFehler As Collection, _
                                    ByRef g As Graphics, _
                                    ByVal gezeitenreduktion As Boolean, _
                                    ByVal breite As Integer, _
                                    ByVal hoehe As Integer, _
                                    ByVal objFah As clsGravFahrt, _
                                    ByVal grav As String, _
                                    ByVal GravMessung As clsGravdatei, _
                                    ByVal GravPunkte As ClsGravPunktdatei, _
                                    ByVal GravHT As clsGravHTdatei, _
                                    ByVal maxv As Double, _
                                    ByVal rand As Double, _
                                    ByVal pkz As Boolean _
                                    ) As Integer

        Dim anzStunden As Double = 6
        Dim min, max, minzeit, maxzeit, dif As Double
        Dim wert1, zeit1, wert2, zeit2 As Double
        Dim zeit As Double = 0
        Dim objGMessung As New clsGravMessung
        Dim objGGerät As New clsGravGerät
        Dim ppx As Integer
        Dim ppy As Integer
        Dim i As Integer
        Dim j As Integer
        Dim colLagen As New Collection
        Dim text As String
        Dim dwerte, driftrate As Double
        Dim nutzhoehe, px, py As Integer
        Dim objGPunkt As New clsGravPunkt
        Dim objGHT As New clsGravHT

        For Each objGGerät In objFah.colGeräte
            If objGGerät.bezeichnung = grav Then Exit For
        Next
        ' Without a match the loop variable keeps the last gravimeter, so the name decides.
        If objGGerät Is Nothing OrElse objGGerät.bezeichnung <> grav Then
            colFehler.Add("Gravimeter ist unbekannt")
            Messfahrtdrift = 1
            Exit Function
        End If

        minzeit = 24
        maxzeit = 0

        For Each objGMessung In objGGerät.colMessungen
            objGMessung.GetMinMaxZeit(min, max)
            If min < minzeit Then minzeit = min
            If max > maxzeit Then maxzeit = max
        Next

        ' Same axis range as in Gravimeterdrift: one hour before the earliest reading and two
        ' after the latest, cut to whole hours.
        minzeit = Int(minzeit - 1)
        maxzeit = Int(maxzeit + 2)
        anzStunden = maxzeit - minzeit

        g.Clear(Color.White)
        g.SmoothingMode = SmoothingMode.HighQuality

        Dim px0 As Integer = breite
        ' Only the top 50 pixels are kept free here; the rows and margins use the rest, and points
        ' are drawn at 50 + py.
        Dim py0 As Integer = hoehe - 50
        g.DrawString("GalileoED Driftverhalten des Gravimeters " & _
        objGGerät.bezeichnung & " bei Messfahrt " & objFah.bezeichnung _
        , New Font("Verdana", 14), New SolidBrush(Color.Black), 4, 54)
        Dim gitterStift As New Pen(Color.Silver)
        gitterStift.Width = 1
        gitterStift.DashStyle = Drawing2D.DashStyle.Dash
        Dim gitterSchrift As New Font("MS Sans Serif", 8)

        ' rand is a percentage margin at top and bottom, and nutzhoehe is the height left
        ' between them. Example: py0 500 and rand 10 give a 50 pixel margin, 400 pixels for the
        ' rows and grid lines every 40 pixels.
        nutzhoehe = CInt(py0 / 100 * (100 - (2 * rand)))
        ' Eleven lines run from the top margin to the bottom margin, with the label dropping one
        ' step per line to 0.000 at the bottom. Example: maxv 1, py0 500 and nutzhoehe 400 give
        ' steps of 0.080, with 0.800 at the top.
        For i = 0 To 10
            j = CInt(py0 / 100 * rand)
            j = CInt(j + nutzhoehe * i / 10)
            g.DrawLine(gitterStift, 0, 50 + j, px0, 50 + j)
            ' The points move py0 pixels per maxv mGal, so a line step of nutzhoehe / 10
            ' pixels is worth maxv * nutzhoehe / py0 / 10 mGal, whatever the border.
            text = Format(maxv * nutzhoehe / py0 / 10 * (10 - i), "0.000 mGal")
            g.DrawString(text, gitterSchrift, New SolidBrush(Color.Black), 4, 50 + j)
        Next
        For i = 1 To CInt(anzStunden)
            g.DrawLine(gitterStift, i * px0 \ anzStunden, 85, i * px0 \ anzStunden, 50 + py0)
            text = Format(minzeit + i, "00") & ":00"
            g.DrawString(text, gitterSchrift, New SolidBrush(Color.Black), i * px0 \ anzStunden, 85)
        Next

        'Schritt 1: Liste mit den vorkommenden Lagen anlegen
        For Each objGMessung In objGGerät.colMessungen
            ' The station name is the key, so Contains finds it and each station is added once, in
            ' the order of its first measurement.
            If Not colLagen.Contains(objGMessung.indexP) Then colLagen.Add(objGMessung.indexP, objGMessung.indexP)
        Next

        ' First pass: for each station, walk all measurements in order and join its consecutive
        ' readings with lines.
        For i = 1 To colLagen.Count
            j = 0
            For Each objGMessung In objGGerät.colMessungen
                If objGMessung.indexP = colLagen(i) Then
                    j += 1
                    objGMessung.GetWertZeit(wert1, zeit1)
                    ' The first reading at a station is the reference. A later reading plots
                    ' (wert1 - min) * py0 / maxv pixels above the station row, so with py0 500 and
                    ' maxv 1 a reading 0.040 above the first lies 20 pixels higher.
                    If j = 1 Then
                        min = wert1
                    End If

                    px = CInt((zeit1 - minzeit) / anzStunden * px0)
                    py = CInt(py0 / 100 * rand)
                    ' Row i of n sits (i-1)/(n-1) of the usable height below the top margin. With
                    ' three stations and 400 pixels the rows lie 0, 200 and 400 pixels down; a
                    ' single station lies at the top margin.
                    py = CInt(py + (nutzhoehe / Math.Max(colLagen.Count - 1, 1) * (i - 1)))
                    py = CInt(py - (py0 / maxv * (wert1 - min)))

                    If j > 1 Then
                        g.DrawLine(New Pen(Color.Blue, 2), ppx, 50 + ppy, px, 50 + py)
                    End If

                    ppx = px
                    ppy = py
                End If
            Next

        Next

        ' Second pass: recomputes the same positions to draw markers and labels over the lines of
        ' the first pass.
        For i = 1 To colLagen.Count
            j = 0
            For Each objGMessung In objGGerät.colMessungen
                If objGMessung.indexP = colLagen(i) Then
                    j += 1
                    objGMessung.GetWertZeit(wert1, zeit1)
                    If j = 1 Then
                        min = wert1
                    End If

                    px = CInt((zeit1 - minzeit) / anzStunden * px0)
                    py = CInt(py0 / 100 * rand)
                    py = CInt(py + (nutzhoehe / Math.Max(colLagen.Count - 1, 1) * (i - 1)))
                    py = CInt(py - (py0 / maxv * (wert1 - min)))

                    ' dif and zeit hold the value and time of the last labelled reading, so dwerte
                    ' is the change since it and driftrate is that change per hour. Example: 2.310
                    ' at 9.0 h after 2.300 at 8.5 h gives 0.010 and 0.020 mGal/h.
                    dwerte = wert1 - dif
                    driftrate = dwerte / Math.Abs(zeit1 - zeit)

                    g.FillEllipse(New SolidBrush(Color.White), px - 4, 50 + py - 4, 8, 8)
                    g.DrawEllipse(New Pen(Color.Blue, 2), px - 4, 50 + py - 4, 8, 8)

                    If pkz Then
                        ' The first reading of a station is labelled to its left with station name
                        ' and raw value. Later readings show change and rate, above or below the
                        ' point depending on how py and ppy compare.
                        If j = 1 Then
                            g.DrawString(objGMessung.indexP, _
                                        New Font("MS Sans Serif", 8), _
                                        Brushes.Blue, px - 60, 50 + py - 28)
                            g.DrawString(Format(Val(wert1), "0.000"), _
                                        New Font("MS Sans Serif", 8), _
                                        Brushes.Blue, px - 60, 50 + py - 16)
                        ElseIf py < ppy Then
                            g.DrawString(Format(Val(dwerte), "0.000") & " absolut", _
                                        New Font("MS Sans Serif", 8), _
                                        Brushes.Blue, px + 4, 50 + py - 28)
                            g.DrawString(Format(Val(driftrate), "0.000") & " mGal/h", _
                                        New Font("MS Sans Serif", 8), _
                                        Brushes.Blue, px + 4, 50 + py - 16)
                        Else
                            g.DrawString(Format(Val(dwerte), "0.000") & " absolut", _
                                        New Font("MS Sans Serif", 8), _
                                        Brushes.Blue, px + 4, 50 + py + 4)
                            g.DrawString(Format(Val(driftrate), "0.000") & " mGal/h", _
                                        New Font("MS Sans Serif", 8), _
                                        Brushes.Blue, px + 4, 50 + py + 16)
                        End If

                        ' Each labelled reading becomes the reference for the next reading's
                        ' change and rate, and this carries across stations.
                        ppx = px
                        ppy = py

                        dif = wert1
                        zeit = zeit1
                    End If
                End If
            Next

        Next


        Messfahrtdrift = 0

    End Function


End Class
