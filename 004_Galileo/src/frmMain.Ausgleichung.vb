Imports Galileo.DatenGrav
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Vars"
#End Region


#Region "Ausgleichung"

    ''' <summary>
    ''' Ausgleich der eingegebenen Daten nach der Methode der kleinsten Quadrate.
    ''' </summary>
    ''' <returns>Fehler</returns>
    Private Function Ausgleichung() As Integer
        Dim schwereP As Double, nLoe1 As Integer, nLoe2 As Integer, einfluss As Double, drift As Double, normVerb As Double
        Dim grobFehler As Double
        Dim irank As Integer, kf As Integer, [Error] As Integer, dpvv As Double, M0 As Double, q As Double
        Dim verb As Double, redundanz As Double
        Dim NP As New clsGravPunkt, NH As New clsGravHT
        Dim F As New clsGravFahrt, NG As New clsGravGerät, NM As New clsGravMessung, NA As New ClsGravAblesung
        Dim y(300) As Double, mfy(300) As Double, A(302) As Double, NameP(300) As Integer, NameF(302) As Integer
        Dim B(300) As Double, mfB(300) As Double, Qinv(45753) As Double
        Dim NpInv(300) As Integer, Pvv(300) As Double
        Dim IP As Long
        Dim m As Integer, m1 As Integer, m2 As Integer, m3 As Integer, m4 As Integer
        Dim dt As Double, z As Integer, n As Integer, nn As Integer
        Dim nQinv As Integer, strWerteZeile As String
        Dim mIndex As Integer, pIndex As Integer, baarda As Integer, mPol As Integer, nAp As Integer, iMess As Integer
        Dim wert As Double, gewicht As Double
        Dim irk As Integer, iPol As Integer, zPol As Integer
        Dim WerteArray As New ArrayList, arrProt As New ArrayList
        '**********************************
        '* Startwerte für den Ausgleich
        ' Anzahl der zufuhrenden Punkte
        n = 0
        ' Only points that are adjusted get consecutive indices 1..n. These are all points when
        ' erg(ERG_ARTAUSGL) = 1, otherwise only those with ap = "0". Index 0 marks a fixed point.
        For Each NP In GravPunkte.colGravPunkte
            NP.summepvv = 0.0
            NP.summered = 0.0
            ' The sums are cleared here because they are accumulated during the final pass.
            If (erg(ERG_ARTAUSGL) = 1 Or NP.ap = "0") Then
                n = n + 1
                NP.npIndex = n
            Else
                NP.npIndex = 0
            End If
        Next
        IP = 0
        m1 = erg(ERG_UNBNIVEAU)
        m2 = erg(ERG_UNBMASSSTAB)
        ' Drift unknowns are counted only when the drift option erg(ERG_ARTDRIFT) is set.
        If erg(ERG_ARTDRIFT) > 0 Then
            m3 = m3 + erg(ERG_UNBDRIFT) ' Anzahl der Driften und Maszstasbfaktoren
        Else
            m3 = 0
        End If
        ' Two extra rows are reserved in the packed matrix beyond the m unknowns.
        m4 = 2 ' Maszstabfaktoren und Drift sind freie Unbekannte
        ' Unknowns are laid out in this order: point gravities 1..n, instrument levels n+1..n+m1,
        ' then m2, then m3 drift coefficients. The back-transfer further down reads y by these
        ' same offsets.
        m = n + m1 + m2 + m3 ' Unbekannte Schwerewerte (Netto) und Unbekannte der Direktabbildungen

        ' Unknowns beyond 300 would overrun y, B, mfB and the packed Qinv, so the run stops first.
        ' Return codes: 35xx is SWEINI, 36xx is observation setup, 3619 means no datum point, 37xx
        ' is the solve, 38xx is the iteration check and 39xx is the final pass.
        If m > 300 Then
            Ausgleichung = 3599  ' Verfahren ist nur zugelassen, wenn maximal 300 Stationen in einem Ausgleich ausgeglichen werden müssen.
            Exit Function
        End If
        ' Qinv holds the normal matrix as a packed triangle with m + m4 rows. For example, m = 10
        ' gives 12 * 13 / 2 = 78 cells. At the limit m = 300 it gives 302 * 303 / 2 = 45753 cells,
        ' which is exactly the upper bound of Qinv.
        nQinv = (m + m4) * (m + m4 + 1) \ 2
        nn = 0
        Do
            nn = nn + 1
            ' N u l l p u n k t  Initialisieren
            SWEINI(IP, n, m1, m2, m3, nQinv, NameP(1), y(1), mfy(1), Qinv(1), [Error])
            If [Error] Then
                Ausgleichung = 3500 + [Error]
                Exit Function ' EndFunktion disaster  Error=3500+Error SWEINI   invalides Flag
            End If
            ' Vorbereitung für die Nullelement-Iteration
            If IP < 2 Then
                For Each NP In GravPunkte.colGravPunkte
                    ' Vorbereitung der Nullpunktelelemente der Ausgleichung (da neue Ausgleichung und Nullelement sind die    y M Werte zu setzen, (
                    If (NP.npIndex > 0) Then y(NP.npIndex) = NP.schwere
                Next
            End If

            ' * Kontrolle auf fehlerhafte Punktnumerierung
            ' *****************************************************************
            mIndex = 0
            ' z is the running start offset of each instrument's drift coefficients. It starts at
            ' 1 and grows by mPol per instrument, and it stays 0 when drift is off.
            If erg(ERG_ARTDRIFT) = 0 Then : z = 0 : Else : z = 1 : End If
            For Each F In GravMessung.colFah
                For Each NG In F.colGeräte
                    ' With no level unknowns (m1 = 0), mIndex stays 0 for every instrument.
                    If m1 > 0 Then mIndex = mIndex + 1
                    If erg(ERG_ARTDRIFT) = 0 Then : mPol = 0 : Else : mPol = NG.mPolynom : End If
                    For Each NM In NG.colMessungen
                        ' Measurements with status "0", or with no active reading, give no
                        ' observation equation.
                        If (NM.status = "0" Or Not PruefenObMindestensEineAblesungEinerMessungAktivIst(NM)) Then Continue For
                        pIndex = 0
                        ' When several points share one pkz, the last match wins. pIndex 0 means a
                        ' fixed point whose schwere enters as a constant.
                        For Each NP In GravPunkte.colGravPunkte
                            If NM.indexP = NP.pkz Then
                                pIndex = NP.npIndex
                                schwereP = NP.schwere
                            End If
                        Next NP
                        ' Times are divided by 24, so dt is in days. For example, 36 hours after
                        ' anfZeit gives dt = 1.5.
                        dt = (NM.zeit - NG.anfZeit) / 24.0
                        wert = NM.wert
                        gewicht = NM.gewicht
                        baarda = 0 : If (erg(ERG_ARTMASSSTAB) = 1) Then baarda = 1 ' Option nach Baarda , driftbereinigt
                        ' This runs only on the first pass, for a reading taken at the instrument
                        ' start (dt below 0.0001 days, which is 8.64 s). It seeds the instrument
                        ' level as point gravity minus reading.
                        If IP < 2 AndAlso dt < 0.0001 Then
                            If pIndex > 0 Then : y(n + mIndex) = y(pIndex) - wert
                            Else : y(n + mIndex) = schwereP - wert
                            End If
                        End If
                        SWEAVA(pIndex, mIndex, baarda, z, mPol, schwereP, dt, wert, gewicht, NameP(1), y(1), mfy(1), Qinv(1), [Error]) ' anwenden der Beobachtungseuqivalente
                        ' The column order is fixed. Field 1 is pIndex, field 2 is mIndex and
                        ' field 4 is z. The failure search below matches these positions, so
                        ' columns must not be inserted before them.
                        strWerteZeile = Format(WerteArray.Count + 1, "0").PadLeft(3, " ") 'Lfd.Nr.
                        strWerteZeile = strWerteZeile & Format(pIndex, "0").PadLeft(3, " ")  'punktindex
                        strWerteZeile = strWerteZeile & Format(mIndex, "0").PadLeft(3, " ")  'unbekannten Index
                        strWerteZeile = strWerteZeile & Format(baarda, "0").PadLeft(3, " ") 'art 1 Nivau 2zu bestimmender Kalibrierfaktor
                        strWerteZeile = strWerteZeile & Format(z, "0").PadLeft(3, " ")
                        strWerteZeile = strWerteZeile & Format(mPol, "0").PadLeft(3, " ")  ' laufindex des driftpolynomes
                        strWerteZeile = strWerteZeile & Format(schwereP, "0.0000").PadLeft(13, " ")  'gerundeter Punktschwerewert
                        strWerteZeile = strWerteZeile & Format(dt, "0.0000").PadLeft(8, " ") ' laufzeit in Tagen
                        strWerteZeile = strWerteZeile & Format(wert, "0.0000").PadLeft(11, " ")  ' schweredifferenz
                        strWerteZeile = strWerteZeile & Format(gewicht, "0.00").PadLeft(6, " ")                   'gewicht
                        strWerteZeile = strWerteZeile & F.datum.PadLeft(12, " ") 'datum
                        strWerteZeile = strWerteZeile & NM.zeitHMS.PadLeft(10, " ")
                        WerteArray.Add(strWerteZeile)
                        If [Error] <> 0 Then Ausgleichung = 3600 + [Error] : Exit Function ' EndFunktion disaster
                    Next NM
                    z = z + mPol
                Next NG
            Next F
            ' When every point is an unknown, the network has no datum. Points with ap = "1" are
            ' passed to SWERES as the datum, and without any of them the system is rank deficient.
            If erg(ERG_ARTAUSGL) = 1 Then
                nAp = 0
                For Each NP In GravPunkte.colGravPunkte
                    If NP.ap = "1" Then
                        nAp = nAp + 1
                        NpInv(nAp) = NP.npIndex
                    End If
                Next
                If nAp = 0 Then Ausgleichung = 3619 : Exit Function ' EndFunktion disaster  rank defect - nullpunkt nicht vorhanden
                SWERES(nAp, y(1), NpInv(1), Pvv(1), Qinv(1), [Error]) ' Schleppen
            End If
            SWELOE(nLoe1, irank, nLoe2, Qinv(1), B(1), mfB(1), y(1), mfy(1), A(1), NameF(1), NameP(1), dpvv, M0, [Error], kf)
            If [Error] <> 0 Then ' Kontrollserie
                ' This text stays in place when no logged row matches kf.
                Dim Fehler As String = "Fehler konnte nicht lokalisiert werden."
                Dim unbIndex As Integer = 0, strZeile As String
                Dim Felder(20) As String
                ' kf is the unknown at which SWELOE failed. The ranges are 1..n for a point,
                ' n+1..n+m1 for a level, n+m1+m2 for the scale factor (if any), and above that for drift.
                ' Each range is mapped back to a logged observation.
                If kf <= n Then
                    unbIndex = kf
                    For irk = 0 To WerteArray.Count - 1
                        strZeile = WerteArray(irk)
                        Kommatext(strZeile, Felder)
                        If Felder(1) = CStr(unbIndex) Then Fehler = "Schwerewertberechnung fehlgeschlagen bei Messung " & Felder(10) & "  " & Felder(11)
                    Next
                End If
                If kf > n And kf <= (n + m1) Then
                    unbIndex = kf - n
                    For irk = 0 To WerteArray.Count - 1
                        strZeile = WerteArray(irk)
                        Kommatext(strZeile, Felder)
                        If Felder(2) = CStr(unbIndex) Then Fehler = "Niveauberechnung fehlgeschlagen bei Messung " & Felder(10) & "  " & Felder(11)
                    Next
                End If
                If m2 > 0 And kf = (n + m1 + m2) Then Fehler = "Maßstansberechnung fehlgeschlagen."
                If kf > (n + m1 + m2) Then
                    unbIndex = kf - n - m1 - m2
                    ' The search runs backwards and stops at the first hit, so the latest trip
                    ' whose drift offset z equals unbIndex is reported.
                    For irk = WerteArray.Count - 1 To 0 Step -1
                        strZeile = WerteArray(irk)
                        Kommatext(strZeile, Felder)
                        If Felder(4) = CStr(unbIndex) Then
                            Fehler = "Driftberechnung fehlgeschlagen bei Messungfahrt " & Felder(10)
                            Exit For
                        End If
                    Next
                End If
                erg(ERG_TXTFEHLER) = Fehler
                Ausgleichung = 3700 + [Error] : Exit Function ' EndFunktion disaster  berechnung fehlgeschlagen
            End If
            ' Iterationsschritt
            IP = 2
            ' Startwerte
            q = 0
            mIndex = 0
            If erg(ERG_ARTDRIFT) = 0 Then : z = 0 : Else : z = 1 : End If
            For Each F In GravMessung.colFah
                For Each NG In F.colGeräte
                    If m1 > 0 Then mIndex = mIndex + 1
                    If erg(ERG_ARTDRIFT) = 0 Then : mPol = 0 : Else : mPol = NG.mPolynom : End If ' bei variantin ist der polynomialgrad eine unbekannte
                    iMess = -1
                    For Each NM In NG.colMessungen
                        iMess = iMess + 1
                        If NM.status = "1" And PruefenObMindestensEineAblesungEinerMessungAktivIst(NM) Then
                            pIndex = 0
                            For Each NP In GravPunkte.colGravPunkte
                                If NM.indexP = NP.pkz Then
                                    pIndex = NP.npIndex
                                    schwereP = NP.schwere
                                End If
                            Next NP
                            dt = (NM.zeit - NG.anfZeit) / 24.0
                            baarda = 0 : If (erg(ERG_ARTMASSSTAB) = 1) Then : baarda = 1 : Else : baarda = 0 : End If ' Option nach Baarda (driftberinigt) berechnung
                            SWEEDU(pIndex, mIndex, baarda, z, mPol, schwereP, dt, y(1), B(1), einfluss, [Error])
                            If [Error] <> 0 Then Ausgleichung = 3800 + [Error] : Exit Function ' EndFunktion disaster  berechnung fehlgeschlagen
                            ' q is the largest absolute einfluss of this pass. iter keeps the worst
                            ' measurement per iteration: its trip, its position in the instrument
                            ' and its point.
                            If Math.Abs(einfluss) > q Then ' Integritätsuntersuchung
                                q = Math.Abs(einfluss)
                                erg(ERG_NITERATION) = nn       ' Kontrolle der maximalen verbesserung bei der Integritätsuntersuchung
                                iter(nn, ITER_MAXWERT) = Format(einfluss, "0.0000")
                                iter(nn, ITER_BEIFAH) = F.bezeichnung
                                iter(nn, ITER_BEIGMS) = iMess  'Kontrolle der maximalen verbesserung
                                iter(nn, ITER_BEIMES) = NM.indexP
                            End If
                        End If ' zu eliminierende Punkte auslassen
                    Next NM
                    z = z + mPol
                Next NG
            Next F
        Loop Until nn = 10 Or q < 0.005

        ' * Abbruchkriterium * Anzahl n Iteration und gemessene maximale Verbesserungen
        ' 1. Abbruchkriterium Anzahl der Untersuchungsdurchläufe beendet oder
        ' 2. weil keine starken Verbesserungen mehr auftreten

        If nn = 10 Then
            Ausgleichung = 3590  'Warnung : Die (benötigte Anzahl) Iteration(s) zur Bestimmung des Ausgleiches wurden noch nicht erreicht. Erhöhen Sie das Iterationslimit.
        Else
            '* Ausgleichung der Beobachtungen
            '* Vorbereitung der Ausgleichung
            mIndex = 0
            If erg(ERG_ARTDRIFT) = 0 Then : z = 0 : Else : z = 1 : End If
            For Each F In GravMessung.colFah
                For Each NG In F.colGeräte
                    If m1 > 0 Then mIndex = mIndex + 1
                    If erg(ERG_ARTDRIFT) = 0 Then : mPol = 0 : Else : mPol = NG.mPolynom : End If
                    For Each NM In NG.colMessungen
                        If NM.status = "1" And PruefenObMindestensEineAblesungEinerMessungAktivIst(NM) Then
                            pIndex = 0
                            For Each NP In GravPunkte.colGravPunkte
                                If NM.indexP = NP.pkz Then
                                    pIndex = NP.npIndex
                                    schwereP = NP.schwere
                                End If
                            Next NP
                            dt = (NM.zeit - NG.anfZeit) / 24.0
                            wert = NM.wert
                            gewicht = NM.gewicht
                            If (erg(ERG_ARTMASSSTAB) = 1) Then : baarda = 1 : Else : baarda = 0 : End If             ' Option nach Baarda
                            SWEANA(pIndex, mIndex, baarda, z, mPol, schwereP, dt, wert, gewicht, NameP(1), y(1), Qinv(1), drift, verb, redundanz, normVerb, grobFehler, einfluss, [Error])
                            ' ak(t1,t2)  ' dt(t1,t2) Problem der cross-correlation
                            ' Ausgleichsschritt
                            ' einfuehrung der beobachtungs equ. update parameter etc.und Qyy geliefert
                            If [Error] <> 0 Then Ausgleichung = 3900 + [Error] : Exit Function ' EndFunktion disaster  Fehler beim aufbau der normalgleichungen
                            For Each NP In GravPunkte.colGravPunkte
                                ' Each point collects its weighted squared residuals and its
                                ' redundancy numbers for the mean position error below.
                                If NP.npIndex = pIndex Then NP.summepvv = NP.summepvv + verb * verb * gewicht : NP.summered = NP.summered + redundanz
                            Next NP
                            NM.drift = drift
                            NM.verb = verb
                            NM.redundanz = redundanz
                            NM.normVerb = normVerb
                            NM.grobFehler = grobFehler
                            NM.einfluss = einfluss
                            ' The adjusted observation is the observed value plus its residual.
                            NM.wertAusg = wert + verb
                        End If
                    Next NM
                    z = z + mPol
                Next NG
            Next F
            ' Nettoschwere ist voll erneuert und wird übertragen
            erg(ERG_UNBSCHWERE) = n
            For Each NP In GravPunkte.colGravPunkte
                If NP.npIndex > 0 Then
                    NP.ergebnis = y(NP.npIndex)
                    NP.mf = mfB(NP.npIndex)   ' mittlerer Fehler der Punktschwere
                    NP.klaffung = (NP.ergebnis - NP.schwere)    '* gleiches Vorzeichen der Klaffung wie bei Galileo4.6...
                    ' A value of -1 marks a mean position error that cannot be computed. When mf
                    ' is 0, mfl is left unchanged.
                    If NP.summered <= 0.000001 Or M0 = 0 Then
                        NP.mfl = -1.0
                    Else
                        If NP.mf <> 0 Then
                            ' Example: summepvv 0.0004 and summered 1 give 0.02. With mf 0.01 and
                            ' M0 0.02, the ratio mf / M0 is 0.5, so mfl is 0.01.
                            NP.mfl = Math.Sqrt(NP.summepvv / NP.summered) * (NP.mf / M0) 'Mittlerer Lagefehler
                        End If
                    End If
                End If
            Next NP
            ' The calibration factor is the first unknown after the levels.
            If (erg(ERG_ARTMASSSTAB) = 1) Then erg(ERG_MASSSTAB) = y(n + m1 + 1) : erg(ERG_MFMASSSTAB) = mfB(n + m1 + 1)            ' Kalibrierfaktor der Geräte
            ' Übertragen der mü Werte für alle Geräte
            irk = 0 : zPol = 0
            ' Levels are read in the same trip and instrument order used to build mIndex.
            ' npolynom(1) holds the level, and the drift coefficients follow from index 2.
            For Each F In GravMessung.colFah
                For Each NG In F.colGeräte
                    irk = irk + 1
                    NG.niveau = y(n + irk)
                    NG.mfNiveau = mfB(n + irk)
                    NG.npolynom(1) = NG.niveau
                    NG.mfPolynom(1) = NG.mfNiveau
                    For iPol = 1 To NG.mPolynom
                        NG.npolynom(iPol + 1) = y(n + m1 + m2 + zPol + iPol)
                        NG.mfPolynom(iPol + 1) = mfB(n + m1 + m2 + zPol + iPol)
                    Next
                    zPol = zPol + NG.mPolynom
                Next
            Next F
            ' Ermittlung der zahl der verwendeten Messungen u.ä.
            erg(ERG_MESSUNGEN) = 0
            erg(ERG_REDKONT) = 0
            erg(ERG_SUMMEPVVFEHL) = 0
            For Each F In GravMessung.colFah
                For Each NG In F.colGeräte
                    For Each NM In NG.colMessungen
                        If NM.status = "1" And PruefenObMindestensEineAblesungEinerMessungAktivIst(NM) Then
                            erg(ERG_MESSUNGEN) = erg(ERG_MESSUNGEN) + 1                              'n**Messungen
                            erg(ERG_REDKONT) = erg(ERG_REDKONT) + NM.redundanz                   ' redundanzkontrolle dU=Span(AP)
                            ' erg(ERG_SUMMEPVVFEHL) is the weighted sum of squared residuals over the active
                            ' measurements.
                            erg(ERG_SUMMEPVVFEHL) = erg(ERG_SUMMEPVVFEHL) + (NM.verb * NM.verb * NM.gewicht)
                        End If
                    Next NM
                Next NG
            Next F
            ' Übertragen der Restriktionen
            erg(ERG_RESTRIKTIONEN) = irank
            ' Example: 40 measurements, 10 points, 4 levels, 1 scale factor and rank 1 give 40 -
            ' 10 - 4 - 1 + 1 = 26.
            erg(ERG_REDUNDANZ) = erg(ERG_MESSUNGEN) - erg(ERG_UNBSCHWERE) - erg(ERG_UNBNIVEAU) - erg(ERG_UNBMASSSTAB) + erg(ERG_RESTRIKTIONEN)  ' redundanzkontrolle
            erg(ERG_SUMMEPVVNORM) = dpvv ' Varianzfaktor vor der Ausgleichung
            erg(ERG_M0) = M0             ' Varianzfaktor der Iteration nach Ausgleichung
            Ausgleichung = 0
        End If
    End Function

#End Region

#Region "Protokoll"

    ''' <summary>Zerlegt eine kommagetrennte Zeile in Felder.</summary>
    Public Function Kommatext(ByVal zeile As String, ByRef felder As Array) As Integer
        Dim i As Integer, start As Integer
        Dim inQuote As Boolean = False
        Dim anzahl As Integer = -1
        ' The scan starts at index 1, so the first character is never tested for a quote or a
        ' comma. A field is stored only when a comma follows it.
        For i = 1 To zeile.Length - 1
            Dim feld As String
            If zeile.Substring(i, 1) = """" Then inQuote = Not inQuote
            If zeile.Substring(i, 1) = "," AndAlso Not inQuote Then
                feld = zeile.Substring(start, i - start)
                ' A quoted field loses its first and last characters.
                If feld.Length > 1 AndAlso feld.Substring(0, 1) = """" Then feld = feld.Substring(1, feld.Length - 2)
                anzahl = anzahl + 1
                felder(anzahl) = feld
                start = i + 1
            End If
        Next
        ' Returns the index of the last stored field, or -1 when the line has no comma. felder
        ' must be large enough for every field.
        Return anzahl
    End Function

    Private Sub DruckZeile(ByRef arr As ArrayList, ByVal heute As String, ByVal txt As String, ByRef nzeile As Integer, ByVal mzeile As Integer, ByVal addZeile As Integer, ByRef nseite As Integer, ByVal linie1 As String, ByVal linie2 As String)
        ' The counter is raised before the page test. After a page break, DruckKopf sets it to 6.
        nzeile = nzeile + addZeile
        DruckTest(arr, heute, nzeile, mzeile, addZeile, nseite, linie1, linie2)
        arr.Add(txt)
    End Sub

    Private Sub DruckTest(ByRef arr As ArrayList, ByVal heute As String, ByRef nZeile As Integer, ByVal mZeile As Integer, ByVal addZeile As Integer, ByRef nSeite As Integer, ByVal linie1 As String, ByVal linie2 As String)
        If nZeile + addZeile > mZeile Then
            nZeile = addZeile
            DruckKopf(arr, heute, nZeile, nSeite, linie1, linie2)
        End If
    End Sub

    Private Sub DruckKopf(ByRef arr As ArrayList, ByVal heute As String, ByRef nZeile As Integer, ByRef nSeite As Integer, ByVal linie1 As String, ByVal linie2 As String)
        nSeite = nSeite + 1
        nZeile = 6
        ' A form feed separates pages, so none is written before the first page.
        If nSeite <> 1 Then arr.Add(ControlChars.FormFeed)
        arr.Add(linie2)
        arr.Add("")
        arr.Add("GALILEO (v " & My.Application.Info.Version.ToString & ") - Ergebnisprotokoll" & Space(50) & heute & ", Seite:" & CStr(nSeite).PadLeft(4, " "))
        arr.Add("")
        arr.Add(txtArbeitsnummer.Text & ", " & txtArbeitsname.Text & ", Schwerestatus: " & txtSST.Text)
        arr.Add("")
        arr.Add(linie2)
    End Sub

#End Region

#Region "Kartencontrol-MenuItems"

    ''' <summary>Punktliste erstellen</summary>
    Private Sub PunktlisteErstellenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PunktlisteErstellenToolStripMenuItem.Click
        Dim strFehler As String = "", i As Integer
        colFehler.Clear()
        ' The point collection is emptied first so that the file contents replace any earlier
        ' points.
        GravPunkte.colGravPunkte.Clear() ' erst hier die Punktdaten einlessen
        GravPunkte.Read(txtPunktdatendatei.Text, 1, colFehler)

        If colFehler.Count = 0 Then
            GravPunkte.Punktliste(colFehler, FrmOptionen.txtAfisdatei.Text)
            If colFehler.Count = 0 Then
                MsgBox("Punktliste """ & FrmOptionen.txtAfisdatei.Text & """ wurde erstellt.", MsgBoxStyle.Information, "Punktliste erstellen")
            Else
                For i = 1 To colFehler.Count
                    strFehler &= colFehler.Item(i).ToString & vbNewLine
                Next i
                MsgBox(strFehler, MsgBoxStyle.Information, "Punktliste erstellen")
            End If
        Else
            For i = 1 To colFehler.Count
                strFehler &= colFehler.Item(i).ToString & vbNewLine
            Next i
            MsgBox(strFehler, MsgBoxStyle.Information, "Punktliste erstellen")
        End If
    End Sub

#End Region

#Region "Menu"
    Private Sub MExtrasOptionen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mExtrasOptionen.Click
        FrmOptionen.ShowDialog()
    End Sub

#End Region

#Region "Auswertung Modul"

    Private Sub CmdBrowseMessdatendatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseMessdatendatei.Click
        diaOpen.FileName = "*.ms"
        If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtMessdatendatei.Text = diaOpen.FileName
            ' Output names are derived from the measurement file. For example, netz.ms becomes
            ' netz.protokoll.txt and netz.punkte.gis.
            txtErgebnisdatei.Text = Path.ChangeExtension(txtMessdatendatei.Text, ".protokoll.txt")
            txtNachweisdatei.Text = Path.ChangeExtension(txtMessdatendatei.Text, ".nachweis.txt")
            txtGrafikdatei1.Text = Path.ChangeExtension(txtMessdatendatei.Text, ".punkte.gis")
            txtGrafikdatei2.Text = Path.ChangeExtension(txtMessdatendatei.Text, ".strecken.gis")
        End If
    End Sub
    Private Sub CmdBrowsePunktdatendatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowsePunktdatendatei.Click
        diaOpen.FileName = "*.ps"
        If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtPunktdatendatei.Text = diaOpen.FileName
        End If
    End Sub
    Private Sub CmdBrowseGeraetedatendatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseGeraetedatendatei.Click
        diaOpen.FileName = "*.gs"
        If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtGeraetedatendatei.Text = diaOpen.FileName
        End If
    End Sub
    Private Sub CmdBrowseErgebnisdatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseErgebnisdatei.Click
        diaOpen.FileName = "*.txt"
        If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtErgebnisdatei.Text = diaOpen.FileName
        End If
    End Sub

#End Region

End Class
