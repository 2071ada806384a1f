''' <summary>
''' Holds one gravimeter reading (counter, dial, feedback, clock time and indices) and reduces it to
''' a corrected value through a fixed chain of corrections. Korrektur reads the options form to
''' choose between a device-table object and a device object, then applies the scale factor, the
''' earth tide, the air pressure and the height corrections in that order. Each correction is added
''' to a running total. The tide term comes from a native library, or from one of two external
''' executables: the code writes their input files, runs them hidden and interpolates in their
''' output tables. Errors go into colFehler and an integer code, and the first nonzero code stops
''' the chain.
''' </summary>
Public Class ClsGravAblesung

    ''' <summary>
    ''' Native entry point called by GezeitenDLL. Coordinates, date, time and data file go in as
    ''' strings, and the raw tide value comes back through wert. The return value is treated as an
    ''' error code: KorrekturGezeiten gives codes 3115 to 3120 a message and returns every code to
    ''' its caller.
    ''' </summary>
    Public Declare Function GezeitenL Lib "Gezeiten.dll" (ByVal breite As String, ByVal laenge As String, ByVal datum As String, ByVal uhrzeit As String, ByVal datei As String, ByRef wert As Integer) As Integer

    ''' <summary>
    ''' Column positions within one whitespace-split row of objHt.ht, as indexed by Korrektur.
    ''' </summary>
    Private Const COL_NR As Integer = 0
    Private Const COL_ZEITHMS As Integer = 1
    Private Const COL_SCHEIBE As Integer = 2
    Private Const COL_FEEDBACK As Integer = 3
    Private Const COL_REDUZIERT As Integer = 4
    '
    Private _uhrzeitHMS As String
    ''' <summary>
    ''' Decimal hours, written only by the UhrzeitHMS setter. For example, "14:35:20" gives 14.5889.
    ''' </summary>
    Private _uhrzeitDez As Double
    ''' <summary>
    ''' Stored as text. The Aktiv setter replaces non-numeric input with "1".
    ''' </summary>
    Private _aktiv As String
    ''' <summary>
    ''' Counter reading as text. Korrektur adds Zaehlscheibe / 1000 to it to form the raw reading.
    ''' </summary>
    Private _zaehlwerk As String
    ''' <summary>
    ''' Dial reading as text, in thousandths of a counter unit, since every use divides it by 1000.
    ''' </summary>
    Private _zaehlscheibe As String
    ''' <summary>
    ''' Feedback reading as text. Its setter also recomputes korrWert.
    ''' </summary>
    Private _feedback As String
    '
    Public bezeichnung As String    'entspricht GM-Kennung 
    ''' <summary>
    ''' Of the four index fields, this class writes only indexM, and only in Init. The others are
    ''' set by callers.
    ''' </summary>
    Public indexP As String         'entspricht Punktindex
    Public indexF As String         'entspricht Fahrtindex
    Public indexG As String         'entspricht Geräteindex
    Public indexM As String         'entspricht Messungsindex
    '
    Public differenz As Double
    Public korrWert As Double  'korrigierter Messwert nach Feedback-Korrektur und Gezeitenkorrektur
    Public korrFeedb As Double  'reduzierter Messwert nach Feedback-Korrektur
    Public korrGez As Double   'Gezeitenkorrekturbetrag
    Public korrDruck As Double  'Luftdruckkorrekturbetrag
    Public korrHoehe As Double  'Hoehenkorrekturbetrag
    ''' <summary>
    ''' Every reading setter except Aktiv resets this to 0, and nothing in this class sets any other
    ''' value.
    ''' </summary>
    Public korrStatus As Integer

    ''' <summary>
    ''' Accepts "hh:mm" or "hh:mm:ss". Korrektur later splits the stored text on ":" and shifts the
    ''' hour, so the stored text must keep this layout.
    ''' </summary>
    Public Property UhrzeitHMS() As String
        Get
            Return _uhrzeitHMS
        End Get
        Set(ByVal Wert As String)
            ' A length other than 5 or 8, or a missing ":" at the third position, falls back to
            ' "00:00:00" with 0 decimal hours.
            If Not Wert.Length = 5 And Not Wert.Length = 8 Then
                _uhrzeitHMS = "00:00:00"
                _uhrzeitDez = 0
            ElseIf Not Wert.Substring(2, 1) = ":" Then
                _uhrzeitHMS = "00:00:00"
                _uhrzeitDez = 0
            Else
                If Not IsNumeric(Wert.Substring(0, 2)) Then
                    _uhrzeitHMS = "00:00:00"
                    _uhrzeitDez = 0
                End If
                If Not IsNumeric(Wert.Substring(3, 2)) Then
                    _uhrzeitHMS = "00:00:00"
                    _uhrzeitDez = 0
                End If
                ' The text is stored as given, and decimal hours are derived from its fixed
                ' positions.
                _uhrzeitHMS = Wert
                If Wert.Length = 5 Then
                    ' Short form: "09:45" gives 9 + 45/60 = 9.75.
                    _uhrzeitDez = Val(Wert.Substring(0, 2)) + Val(Wert.Substring(3, 2)) / 60
                End If
                If Wert.Length = 8 Then
                    ' Long form: "14:35:20" gives 14 + 35/60 + 20/3600 = 14.5889.
                    _uhrzeitDez = Val(Wert.Substring(0, 2)) + Val(Wert.Substring(3, 2)) / 60 + Val(Wert.Substring(6, 2)) / 3600
                End If
            End If

            ' The time feeds the tide correction, so a new time marks the reading as not yet
            ' corrected.
            korrStatus = 0
        End Set
    End Property

    ''' <summary>
    ''' No type is declared, so the Double comes back as Object.
    ''' </summary>
    Public ReadOnly Property UhrzeitDez()
        Get
            Return _uhrzeitDez
        End Get
    End Property

    Public Property Aktiv() As String
        Get
            Return _aktiv
        End Get
        Set(ByVal Wert As String)
            If Not IsNumeric(Wert) Then
                ' New readings default to active. The Integer 1 is stored as the text "1" through
                ' implicit conversion.
                _aktiv = 1 'alle neuen Messungen sind direkt aktiv
            Else
                _aktiv = Wert
            End If
        End Set
    End Property

    Public Property Zaehlwerk() As String
        Get
            Return _zaehlwerk
        End Get
        Set(ByVal Wert As String)
            If Not IsNumeric(Wert) Then
                ' Non-numeric input becomes the text "0" rather than being rejected.
                _zaehlwerk = 0
            Else
                _zaehlwerk = Wert
            End If
            ' A changed counter invalidates any earlier correction state.
            korrStatus = 0
        End Set
    End Property

    Public Property Zaehlscheibe() As String
        Get
            Return _zaehlscheibe
        End Get
        Set(ByVal Wert As String)
            If Not IsNumeric(Wert) Then
                ' Same fallback to "0" as the counter.
                _zaehlscheibe = 0
            Else
                _zaehlscheibe = Wert
            End If
            korrStatus = 0

        End Set
    End Property

    Public Property Feedback() As String
        Get
            Return _feedback
        End Get
        Set(ByVal Wert As String)
            If Not IsNumeric(Wert) Then
                ' A non-numeric feedback leaves korrWert as it was and only stores "0".
                _feedback = 0
            Else
                _feedback = Wert
                ' Raw sum of the three readings. Zaehlscheibe is text, but dividing it converts it
                ' to a number. Example: counter "3125", dial "450", feedback "0.12" gives 3125 +
                ' 0.45 + 0.12 = 3125.57.
                korrWert = Val(Me.Zaehlwerk) + Val(Me.Zaehlscheibe / 1000) + Val(Me.Feedback)
            End If
            ' Feedback changes the reading, so the correction state is reset here as well.
            korrStatus = 0
        End Set
    End Property

    ''' <summary>
    ''' Starts a fresh reading for index na and counter zw. Zero dial and zero feedback go through
    ''' their setters, so the validation and korrStatus reset apply to them too.
    ''' </summary>
    Public Sub Init(ByVal na As String, ByVal zw As String)
        bezeichnung = ""
        indexM = na
        ' Takes characters 12 to 19 of the current date-time text. This is the clock time only
        ' where the date part is ten characters followed by a space.
        UhrzeitHMS = CStr(Now).Substring(11, 8)
        Zaehlwerk = zw
        Zaehlscheibe = 0
        ' The Feedback setter just set korrWert to the bare counter value; the next line zeroes it
        ' again.
        Feedback = 0
        korrWert = 0
        korrDruck = 0
        korrHoehe = 0
        korrGez = 0
        korrFeedb = 0
        ' Integer 1 passes IsNumeric, so the stored text is "1".
        Aktiv = 1
    End Sub

    ''' <summary>
    ''' Computes the corrected reading and returns 0, or the first nonzero code from a correction
    ''' step. On success korr and korrWert both hold the final value, and korrFeedb, korrGez,
    ''' korrDruck and korrHoehe keep each partial result. If neither form option is checked, nothing
    ''' is computed and korr is left as passed in.
    ''' </summary>
    Public Function Korrektur(ByRef colFehler As Collection,
                              ByRef korr As Double,
                              ByVal gradiente As Double,
                              ByVal luftdruckfaktor As Double,
                              ByVal gFaktor As Double,
                              ByVal chkFeed As Boolean,
                              ByVal chkGez As Boolean,
                              ByVal gezeitenkorrart As String,
                              ByVal chkDruck As Boolean,
                              ByVal chkHoehe As Boolean,
                              ByVal objFah As clsGravFahrt,
                              ByVal objGms As clsGravGerät,
                              ByVal objMes As clsGravMessung,
                              ByVal objPkt As clsGravPunkt,
                              ByVal objHt As clsGravHT) _
        As Integer

        ' Splitting on single spaces with RemoveEmptyEntries treats any run of spaces as one
        ' column separator.
        Dim chSplitter() As Char = {CChar(" ")}
        Dim iFehler As Integer = 0
        Dim i As Integer
        Dim straryHT() As String
        ' The string counter plus a number gives numeric addition. Example: counter "3125", dial
        ' "450" gives 3125.45.
        Dim zaehlwerkPlusScheibe As Double = Me.Zaehlwerk + (Me.Zaehlscheibe / 1000)
        ' Korrektur always rebuilds this as "hh:mm:ss", which GezeitenEXE and GezeitenETERNA need,
        ' since they read seconds at positions 7 and 8.
        Dim gezeitenZeit As String = "00:00:00"

        ' Device-table path: the scale factor comes from objHt.mg and the height reference from
        ' objHt.dh.
        If FrmOptionen.optMitGeraetedatei.Checked Then

            For i = 0 To objHt.ht.Count - 1
                ' The first column of every row that is reached must parse as a number, because
                ' CDbl throws on other text.
                straryHT = objHt.ht(i).split(chSplitter, StringSplitOptions.RemoveEmptyEntries)

                ' Rows are scanned in stored order, and the scan stops at the first row whose
                ' first column exceeds the reading.
                If zaehlwerkPlusScheibe < CDbl(straryHT(COL_NR)) Then
                    Exit For
                End If
                Dim dmin_Vorher As Double = Val(straryHT(COL_NR))
                Dim dy_Vorher As Double = Val(straryHT(COL_ZEITHMS))
                Dim dy_Eins_Vorher_Dy_Nach As Double = Val(straryHT(COL_SCHEIBE))
            Next

            ' ht(0) needs at least one row in objHt.ht, otherwise the indexer throws.
            straryHT = objHt.ht(0).split(chSplitter, StringSplitOptions.RemoveEmptyEntries)
            Dim dmin_Erster_HT_Zeile As Double = zaehlwerkPlusScheibe - CDbl(straryHT(COL_NR))

            straryHT = objHt.ht(objHt.ht.Count - 1).split(chSplitter, StringSplitOptions.RemoveEmptyEntries)
            Dim dmin_Letzter_HT_Zeile As Double = zaehlwerkPlusScheibe - CDbl(straryHT(COL_NR))

            ' The reading time is split into its hour, minute and optional second parts.
            straryHT = Me.UhrzeitHMS.Split(CChar(":"))


            ' The hour is shifted by the run's time reference and offset. Example: "09:15:30" with
            ' zeitbezug -1 and zeitoffset 0 gives ih = 8 and tide time "08:15:30". Minutes and
            ' seconds are kept as text.
            Dim ih As Integer = CInt(CDbl(straryHT(0)) + objFah.zeitbezug + objFah.zeitoffset) ' Me.Uhrzeithms immer als UTC interpretieren
            ' A short "hh:mm" time gets ":00" appended, so the tide routines always see eight
            ' characters.
            If straryHT.Count > 2 Then
                gezeitenZeit = Format(ih, "00") & ":" & straryHT(1) & ":" & straryHT(2)
            Else
                gezeitenZeit = Format(ih, "00") & ":" & straryHT(1) & ":" & "00"
            End If
            ' zaehlwerkPlusScheibe goes in ByRef and comes back multiplied by the scale factor.
            ' The call also writes korrWert, so korrWert holds the scaled value if a later step
            ' fails. Example: 3125.45 × 1.0002 = 3126.07509.
            iFehler = Me.KorrekturMassstabsfaktor(colFehler, zaehlwerkPlusScheibe, Val(Me.Zaehlwerk), Val(Me.Zaehlscheibe), Val(objHt.mg))

            If iFehler = 0 Then
                ' korrFeedb keeps the scaled reading before tide, pressure and height corrections.
                Me.korrFeedb = zaehlwerkPlusScheibe
                zaehlwerkPlusScheibe = zaehlwerkPlusScheibe ' neuer Startwert für die nächsten Korrekturen
            Else
                Return iFehler
            End If

            ' Each enabled correction stores its signed amount in its own field and adds it to the
            ' running total. The order is tide, then pressure, then height.
            If chkGez Then
                ' Tide uses the point's longitude, latitude and height, the run's date and the
                ' shifted time. gFaktor turns the program output into the correction amount.
                iFehler = KorrekturGezeiten(colFehler, Me.korrGez, gezeitenkorrart,
                                            Val(objPkt.laenge), Val(objPkt.breite), Val(objPkt.hoehe), objFah.datum,
                                            gezeitenZeit,
                                            gFaktor)
                If iFehler = 0 Then
                    zaehlwerkPlusScheibe = zaehlwerkPlusScheibe + Me.korrGez
                    ' Integration des Gezeiteneinflusses mit Gerät
                Else
                    ' A tide failure returns at once, so pressure and height are not applied and
                    ' korr is not written.
                    Return iFehler
                End If
            End If

            If chkDruck Then
                ' Pressure correction from the point height and the measured air pressure, scaled
                ' by luftdruckfaktor.
                iFehler = KorrekturDruck(colFehler, Me.korrDruck, Val(objPkt.hoehe), Val(objMes.luftdruck), luftdruckfaktor)
                If iFehler = 0 Then
                    zaehlwerkPlusScheibe = zaehlwerkPlusScheibe + Me.korrDruck
                Else
                    Return iFehler
                End If
            End If

            If chkHoehe Then
                ' Height correction from the instrument height of this measurement relative to the
                ' table's reference height objHt.dh.
                iFehler = KorrekturHoehe(colFehler, Me.korrHoehe, Val(objMes.hoehe), Val(objHt.dh), gradiente)
                If iFehler = 0 Then
                    zaehlwerkPlusScheibe = zaehlwerkPlusScheibe + Me.korrHoehe
                Else
                    Return iFehler
                End If
            End If
            ' Example: 3126.07509 + tide -0.05916 + pressure -0.003 + height -0.3086 = 3125.70433.
            Me.korrWert = zaehlwerkPlusScheibe
            korr = zaehlwerkPlusScheibe
        End If

        ' Device-object path: it is the same chain, but with objGms.gravimetermassstab as scale
        ' factor and objGms.hoehenbezug as height reference. If both options were checked, this
        ' branch would run second and overwrite the first result.
        If FrmOptionen.optOhneGeraetedatei.Checked Then

            straryHT = Me.UhrzeitHMS.Split(CChar(":"))


            ' Same hour shift as in the table branch.
            Dim ih As Integer = CInt(CDbl(straryHT(0)) + objFah.zeitbezug + objFah.zeitoffset)
            If straryHT.Count > 2 Then
                gezeitenZeit = Format(ih, "00") & ":" & straryHT(1) & ":" & straryHT(2)
            Else
                gezeitenZeit = Format(ih, "00") & ":" & straryHT(1) & ":" & "00"
            End If

            ' The scale factor comes from the device object instead of the table.
            iFehler = Me.KorrekturMassstabsfaktor(colFehler, zaehlwerkPlusScheibe, Val(Me.Zaehlwerk), Val(Me.Zaehlscheibe), Val(objGms.gravimetermassstab))

            If iFehler = 0 Then
                ' The scaled reading before the additive corrections, as in the other branch.
                Me.korrFeedb = zaehlwerkPlusScheibe
                zaehlwerkPlusScheibe = zaehlwerkPlusScheibe ' neuer Startwert für die nächsten Korrekturen
            Else
                Return iFehler
            End If

            If chkGez Then
                iFehler = KorrekturGezeiten(colFehler, Me.korrGez, gezeitenkorrart,
                                            Val(objPkt.laenge), Val(objPkt.breite), Val(objPkt.hoehe), objFah.datum,
                                            gezeitenZeit,
                                            gFaktor)

                If iFehler = 0 Then
                    ' A tide amount from the same routine as in the table branch, added to the
                    ' scaled reading.
                    zaehlwerkPlusScheibe = zaehlwerkPlusScheibe + Me.korrGez  ' Integration des Gezeiteneinflusses ohne Gerät
                Else
                    Return iFehler
                End If
            End If

            If chkDruck Then
                ' Same pressure correction as above; only the scale factor and height reference
                ' differ between branches.
                iFehler = KorrekturDruck(colFehler, Me.korrDruck, Val(objPkt.hoehe), Val(objMes.luftdruck), luftdruckfaktor)
                If iFehler = 0 Then
                    zaehlwerkPlusScheibe = zaehlwerkPlusScheibe + Me.korrDruck
                Else
                    Return iFehler
                End If
            End If

            If chkHoehe Then
                ' The height reference here is the device's own reference height.
                iFehler = KorrekturHoehe(colFehler, Me.korrHoehe, Val(objMes.hoehe), Val(objGms.hoehenbezug), gradiente)
                If iFehler = 0 Then
                    zaehlwerkPlusScheibe = zaehlwerkPlusScheibe + Me.korrHoehe
                Else
                    Return iFehler
                End If
            End If
            ' Final corrected value, stored in the field and returned through korr.
            Me.korrWert = zaehlwerkPlusScheibe
            korr = zaehlwerkPlusScheibe

        End If

        ' Reached on success, or when neither option is checked.
        Return 0
    End Function

    'Neue Korrekturfunktionen
    Public Function KorrekturFeedbackUndMassstabsfaktor(ByRef colFehler As Collection,
                                                        ByRef korr As Double,
                                                        ByVal zaehlwerk As Double,
                                                        ByVal zaehlscheibe As Double,
                                                        ByVal feedback As Double,
                                                        ByVal sollHT As Double,
                                                        ByVal istHT As Double,
                                                        ByVal faktorHT As Double,
                                                        ByVal chkFeed As Boolean,
                                                        ByVal mf As Double,
                                                        ByVal mg As Double) _
        As Double ' liefert Fehlercode
        'Feedbackkorrektur mit Eichlinientafel
        '0 = Feedbackkorrektur ohne Fehler durchgeführt
        '1 = Umfang der Herstellertabelle HT ist unzureichend für die Feedbackkorrektur
        Dim Korrekt_FehlerCode As Integer = 0

        ' A zero table factor would make the bias line constant, so the step is refused with code
        ' 1 and a message.
        If faktorHT = 0 Then
            colFehler.Add("Der Umfang der Herstellertabelle ist unzureichend für die Feedbackkorrektur")
            Return 1
        End If

        'Massstabsfehler herausrechnen
        If chkFeed = True Then
            ' With chkFeed set, the raw feedback is multiplied by mf before it is added. Otherwise
            ' it is added unscaled.
            korr = feedback * mf ' feedback unkorrigierter Wert
        Else
            korr = feedback
        End If

        ' Integration der Lesung
        korr = zaehlwerk + (zaehlscheibe / 1000) + korr
        'Bias-Linie, ablesebezogen
        korr = istHT + faktorHT * (korr - sollHT)
        '
        korr = korr * mg
        ' Example: feedback 0.5 × mf 0.98 = 0.49. With counter 3125 and dial 450 that gives
        ' 3125.94. With istHT 3100, sollHT 3120 and faktorHT 1.001: 3100 + 1.001 × 5.94 =
        ' 3105.94594, and mg 1 leaves it unchanged.
        korrWert = korr


Korr_Feedb_Ende:
        ' The code is 0 here, as any failure has already returned 1 above.
        Return Korrekt_FehlerCode
    End Function


    ''' <summary>
    ''' Multiplies the running value in place by mg and mirrors it into korrWert. zaehlwerk and
    ''' zaehlscheibe are not used in the calculation, and the result is always 0.
    ''' </summary>
    Public Function KorrekturMassstabsfaktor(ByRef colFehler As Collection,
                                             ByRef korr As Double,
                                             ByVal zaehlwerk As Double,
                                             ByVal zaehlscheibe As Double,
                                             ByVal mg As Double)
        korr = korr * mg
        korrWert = korr
        Return 0
    End Function

    ''' <summary>
    ''' Same multiply-in-place as KorrekturMassstabsfaktor, without the reading arguments, and it
    ''' also always returns 0.
    ''' </summary>
    Public Function KorrekturGravimeterfaktor(ByRef colFehler As Collection,
                                              ByRef korr As Double,
                                              ByVal mg As Double)
        korr = korr * mg
        korrWert = korr
        Return 0
    End Function


    'Luftdruckkorrektur in Einheiten mGal
    Public Function KorrekturDruck(ByRef colFehler As Collection,
                                    ByRef korr As Double,
                                    ByVal hoehe As Double,
                                    ByVal druck As Double,
                                    ByVal faktor As Double) _
        As Integer

        'Standardatmosphäre als dDrucklinie:
        '
        ' dDruck = f * (dPB - 1013.25 * (1 - 0.0065 * dhoehe / 288.15) ^ 5.2559) / 1000
        '
        korr = (faktor * (druck - 1013.25 * Math.Exp(Math.Log(1 - (0.0065 * hoehe / 288.15)) * 5.2559))) / 1000 ' Druckkorrektur in mGal

        ' The pressure term above is the measured pressure minus the standard-atmosphere pressure
        ' at this height, times faktor, divided by 1000. Example: height 0 gives reference
        ' 1013.25, so 1003.25 hPa with faktor 0.3 gives 0.3 × (-10) / 1000 = -0.003. This step
        ' never fails.
        Return 0
    End Function


    'Höhenkorrektur in Einheiten mGal
    Public Function KorrekturHoehe(ByRef colFehler As Collection,
                                   ByRef korr As Double,
                                   ByVal aufstellungshoehe As Double,
                                   ByVal bezugshoehe As Double,
                                   ByVal gradiente As Double) _
        As Integer
        ' Instrument above the reference gives a negative amount. Example: gradiente 0.3086,
        ' heights 1.20 and 0.20 give -0.3086.
        korr = -gradiente * (aufstellungshoehe - bezugshoehe)
        Return 0
    End Function


    'Gezeitenkorrektur
    Public Function KorrekturGezeiten(ByRef colFehler As Collection,
                                      ByRef korr As Double,
                                      ByVal art As String,
                                      ByVal geoL As Double,
                                      ByVal geoB As Double,
                                      ByVal hoehe As Double,
                                      ByVal datum As String,
                                      ByVal uhrzeit As String,
                                      ByVal gFaktor As Double) _
        As Integer

        ' Only three method names are accepted. Any other value returns 1 without adding a message
        ' to colFehler.
        If art <> "ETERNAEXE" And
            art <> "ETGTABEXE" And
            art <> "DLL" Then
            Return 1
        End If

        If art = "DLL" Then
            ' datum is read by position as dd.mm.yyyy, so the year comes from characters 7 to 10.
            Dim jahr As String = datum.Substring(6, 4)
            ' The native routine gets the time only to the minute.
            Dim gzuhr As String = uhrzeit.Substring(0, 5)
            Dim streingabeordner As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
            ' The working folder of the whole process is changed to the program folder, and it
            ' stays there after this call.
            ChDir(streingabeordner)
            ' The data file is chosen by year, for example "<year>-L-DE.DAT" next to the program.
            Dim stdata As String = streingabeordner & "\" & jahr & "-L-DE.DAT"
            ' latitude and longitude are passed in the order GezeitenDLL expects. korr receives
            ' the converted tide amount.
            Dim irueck As Long = GezeitenDLL(korr, geoL, geoB, datum, gzuhr, stdata, gFaktor)

            'Fehlerbehandlung
            If irueck = 3115 Then colFehler.Add("Gezeitendatei nicht gefunden.")
            If irueck = 3116 Then colFehler.Add("Keine gültigen Gezeitenwerte in der Gezeitendatei (Bereich falsch).")
            If irueck = 3117 Then colFehler.Add("Koordinate(n) fehlen/falsch.")
            If irueck = 3118 Then colFehler.Add("Datum fehlt/falsch.")
            If irueck = 3119 Then colFehler.Add("Uhrzeit fehlt/falsch.")
            If irueck = 3120 Then colFehler.Add("Position (Koordinate) liegt ausserhalb der Gültigkeit (DE).")
            ' Every DLL return code is passed back unchanged, so any nonzero value stops
            ' Korrektur, even one without a message above.
            Return CInt(irueck)
        End If

        If art = "ETGTABEXE" Then

            ' The folder holding the tide executable is taken from the options form.
            Dim pfad As String = FrmOptionen.txtExeEtgtab.Text
            ' The program folder is used when the form holds only the bare executable name,
            ' nothing at all, or free choice is off. Otherwise the folder of the chosen path is
            ' used.
            If FrmOptionen.txtExeEtgtab.Text.ToLower = "etgtab.exe" Or
                FrmOptionen.txtExeEtgtab.Text = "" Or
                Not FrmOptionen.ChkfreiWaehlenEtgtabEXE.Checked Then
                pfad = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
            Else
                pfad = System.IO.Path.GetDirectoryName(pfad)
            End If

            Dim pfadAblage As String = ""
            ' GezeitenEXE writes etgtab.inp and reads etgtab.out in the folder it gets, so this
            ' option runs ETGTAB from a copy under the user temp folder. Files already present
            ' there are kept, not refreshed from pfad. File.Copy throws when a source file is
            ' missing, and that is not caught here; etgtab.inp alone may be missing, as
            ' GezeitenEXE writes it anew.
            If FrmOptionen.ChkAblageETGTABdaten.Checked Then
                ' The temp copy lives under the user's temp folder in a subfolder named after the
                ' method, and it is reused across calls.
                pfadAblage = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ETGTAB")
                If Not System.IO.Directory.Exists(pfadAblage) Then
                    System.IO.Directory.CreateDirectory(pfadAblage)
                End If
                If Not System.IO.File.Exists(pfadAblage & "\etcpot.uft") Then
                    System.IO.File.Copy(pfad & "\etcpot.uft", pfadAblage & "\etcpot.uft")
                End If
                If Not System.IO.File.Exists(pfadAblage & "\etgtab.exe") Then
                    System.IO.File.Copy(pfad & "\etgtab.exe", pfadAblage & "\etgtab.exe")
                End If
                ' etgtab.inp is copied only if the source has one, unlike the other files.
                If Not System.IO.File.Exists(pfadAblage & "\etgtab.inp") And System.IO.File.Exists(pfad & "\etgtab.inp") Then
                    System.IO.File.Copy(pfad & "\etgtab.inp", pfadAblage & "\etgtab.inp")
                End If
                If Not System.IO.File.Exists(pfadAblage & "\libgcc_s_dw2-1.dll") Then
                    System.IO.File.Copy(pfad & "\libgcc_s_dw2-1.dll", pfadAblage & "\libgcc_s_dw2-1.dll")
                End If
                If Not System.IO.File.Exists(pfadAblage & "\libgfortran-3.dll") Then
                    System.IO.File.Copy(pfad & "\libgfortran-3.dll", pfadAblage & "\libgfortran-3.dll")
                End If
                If Not System.IO.File.Exists(pfadAblage & "\libquadmath-0.dll") Then
                    System.IO.File.Copy(pfad & "\libquadmath-0.dll", pfadAblage & "\libquadmath-0.dll")
                End If
                ' The calculation runs in the temp copy, so it reads and writes there rather than
                ' in pfad.
                Return GezeitenEXE(colFehler, pfadAblage, korr, geoL, geoB, hoehe, datum, uhrzeit, gFaktor)
            Else
                ' Without the temp option, the executable's own folder must be writable, because
                ' the input and output files are written there.
                Return GezeitenEXE(colFehler, pfad, korr, geoL, geoB, hoehe, datum, uhrzeit, gFaktor)
            End If
        End If


        If art = "ETERNAEXE" Then
            ' The path chosen in the form; below, it becomes the base folder that holds the
            ' program's subfolders.
            Dim pfadEXE As String = FrmOptionen.txtExeETERNA.Text
            Dim pfadDatei As String

            ' Default case: the base folder is a fixed subfolder of the program folder.
            If FrmOptionen.txtExeETERNA.Text.ToLower = "x64_et34-ana-v80-gnusim.exe" Or
                FrmOptionen.txtExeETERNA.Text = "" Or
                Not FrmOptionen.ChkfreiWaehlenEternaEXE.Checked Then
                pfadEXE = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
                pfadEXE = pfadEXE & "\et34-x-v80-gnusim"
            Else
                ' Custom case: the executable's folder is taken, and its last part is then
                ' dropped. Example: "a\b\c\prog.exe" gives "a\b\c", then "a\b". GezeitenETERNA
                ' expects the executable in a fixed subfolder of that base.
                pfadEXE = System.IO.Path.GetDirectoryName(pfadEXE)
                Dim straryPfadEXE() As String = pfadEXE.Split("\"c, "/"c)
                Dim strPfadEXE As String = ""
                ' Joins all parts except the last, each followed by "\"; the trailing "\" is cut
                ' after the loop.
                For i As Integer = 0 To straryPfadEXE.Count - 2
                    strPfadEXE = strPfadEXE & straryPfadEXE(i) & "\"
                Next
                pfadEXE = strPfadEXE.Substring(0, strPfadEXE.Length - 1)
            End If

            ' Relative project path from the form; GezeitenETERNA uses it only when free choice is
            ' checked and it is not empty.
            pfadDatei = FrmOptionen.txtExeETERNADateien.Text

            Return GezeitenETERNA(colFehler, pfadEXE, pfadDatei, korr, geoL, geoB, hoehe, datum, uhrzeit, gFaktor)

        End If

        ' Not reached for the three accepted names, since each branch returns.
        Return 0
    End Function


    'Gezeitenkorrektur Version Dynamische Linkbibliothek
    Public Function GezeitenDLL(ByRef korr As Double,
                                ByVal geoL As Double,
                                ByVal geoB As Double,
                                ByVal datum As String,
                                ByVal uhrzeit As String,
                                ByVal datei As String,
                                ByVal gFaktor As Double) _
        As Integer
        ' The native routine writes an integer into twert.
        Dim twert As Integer = 0
        Dim irueck As Long = GezeitenL(geoB, geoL, datum, uhrzeit, datei, twert)
        ' The integer is scaled, sign flipped and multiplied by gFaktor. Example: 1234567 /
        ' -10000000 × 1.16 = -0.14320977.
        korr = twert / -10000000 * gFaktor
        Return CInt(irueck)
    End Function


    'Gezeitenkorrektur Version ETGTAB-Windows-Anwendung
    Public Function GezeitenEXE(ByRef colFehler As Collection,
                                pfad As String,
                                ByRef korr As Double,
                                ByVal geoL As Double,
                                ByVal geoB As Double,
                                ByVal hoehe As Double,
                                ByVal datum As String,
                                ByVal uhrzeit As String,
                                ByVal gFaktor As Double) _
        As Integer

        ' The working folder of the process is switched to pfad and stays switched after the call.
        ChDir(pfad)

        'input-file etgtab.inp
        Dim pfadIndat As String = pfad & "\etcpot.uft"

        'Existiert Datei ETGTAB.EXE ?
        If Not System.IO.File.Exists(pfad & "\etgtab.exe") Then
            ' Without the executable, nothing is written and code 1 is returned.
            colFehler.Add("Datei ETGTAB.EXE nicht gefunden")
            Return 1
        End If

        ' The chosen compatibility entry is read from the form.
        Dim etgVersion As String = FrmOptionen.cbKompatibelEtgtab.SelectedItem.ToString

        'Compatibility Mode für ETGTAB und Windows-Version auswählen
        If FrmOptionen.ChkETGTABkompatibilitaet.Checked Then
            ' Each listed choice maps to one layer text. A choice not listed leaves the text
            ' empty, which is still written to the registry.
            Dim strEinstellungKompatibelfg As String = ""
            If etgVersion = "Windows 98 / Windows Me" Then strEinstellungKompatibelfg = "~ WIN98"
            If etgVersion = "Windows 95" Then strEinstellungKompatibelfg = "~ WIN95"
            If etgVersion = "Windows XP (Service Pack 2)" Then strEinstellungKompatibelfg = "~ WINXPSP2"
            If etgVersion = "Windows XP (Service Pack 3)" Then strEinstellungKompatibelfg = "~ WINXPSP3"
            If etgVersion = "Windows Vista" Then strEinstellungKompatibelfg = "~ VISTARTM"
            If etgVersion = "Windows Vista (Service Pack 1)" Then strEinstellungKompatibelfg = "~ VISTASP1"
            If etgVersion = "Windows Vista (Service Pack 2)" Then strEinstellungKompatibelfg = "~ VISTASP2"
            If etgVersion = "Windows 7" Then strEinstellungKompatibelfg = "~ WIN7RTM"
            If etgVersion = "Windows 8" Then strEinstellungKompatibelfg = "~ WIN8RTM"

            ' With the option off, any existing entry for this exact path is removed, so the
            ' setting follows the checkbox on every call.
            SetCompatibility(pfad & "\etgtab.exe", strEinstellungKompatibelfg)
        Else
            ' Kompatibilitaetsmode löschen
            DeleteCompatibility(pfad & "\etgtab.exe")
        End If

        Dim pfadIndatNeu As String = ""
        ' The fixed input file name is written next to the executable.
        pfadIndatNeu = pfad & "\etgtab.inp"

        'Kontrolle ob Datei beschreibbar ist, entscheidend für USB-Stick mit Schreibschutz
        ' die Datei muss geschrieben werden, daher beschreibbar machen, ansonsten Fehler  
        ' A missing file is simply written anew below.
        If System.IO.File.Exists(pfadIndatNeu) Then System.IO.File.SetAttributes(pfadIndatNeu, System.IO.FileAttributes.Normal)
        ' The file is overwritten, not appended, in the system's default ANSI encoding, so each
        ' call starts from a fresh input.
        Using neueIndat As New System.IO.StreamWriter(pfadIndatNeu, False, System.Text.Encoding.Default)
            ' Format may emit a comma as decimal separator under some cultures; it is replaced by
            ' a point so that the external program reads a number.
            Dim strWert As String = Replace(Format(geoB, "  0.0000"), ",", ".")
            neueIndat.WriteLine("Ellipsoidal latitude  in degree:         " & strWert)
            strWert = Replace(Format(geoL, "  0.0000"), ",", ".")
            neueIndat.WriteLine("Ellipsoidal longitude in degree:          " & strWert)
            strWert = Replace(Format(hoehe, "   0.000"), ",", ".")
            neueIndat.WriteLine("Ellipsoidal height in meter:            " & strWert)
            neueIndat.WriteLine("Gravity in m/s**2:                           0.000")
            neueIndat.WriteLine("Azimuth in degree clockwise from north:      0.000")
            neueIndat.WriteLine("Earth tide component (-1...9):                   0")
            neueIndat.WriteLine("Printout of tidal potential (0...2):             0")
            ' The epoch is written as year, month, day and hour 0 from a dd.mm.yyyy date, so the
            ' output table starts at midnight of that day.
            neueIndat.WriteLine("Initial epoch (YYMMDDHH):                     " & datum.Substring(6, 4) & "   " & datum.Substring(3, 2) & "   " & datum.Substring(0, 2) & "  0")
            ' With 24 hours at 600-second steps, the output table covers the whole day in
            ' 10-minute rows. The time lookup below relies on this.
            neueIndat.WriteLine("Number of hours:                               024")
            neueIndat.WriteLine("Time interval in secs:                         600")
            neueIndat.WriteLine("Tidal potential (0...3):                         2")
            neueIndat.WriteLine("Tides for a rigid Earth (IRIGID=1)               0")
            neueIndat.WriteLine(" Gravimetric tides for NN")
            neueIndat.WriteLine(" Parameters from DSGNTIDE.PAR von")
            neueIndat.WriteLine(" Prof. Wenzel")
            neueIndat.WriteLine(" Start at 1990.03.29.")

            ' Six blank lines keep the fixed line positions the program expects before the
            ' component count.
            neueIndat.WriteLine("")
            neueIndat.WriteLine("")
            neueIndat.WriteLine("")
            neueIndat.WriteLine("")
            neueIndat.WriteLine("")
            neueIndat.WriteLine("")

            ' Component table: a count line followed by that many rows, written unchanged on every
            ' call.
            neueIndat.WriteLine("   11")
            neueIndat.WriteLine("    1    1 M0S0       1.0000    0.0000")
            neueIndat.WriteLine("    2  285   MF       1.1851    0.1651")
            neueIndat.WriteLine("  286  428   Q1       1.1515   -0.2076")
            neueIndat.WriteLine("  429  537   O1       1.1486    0.0457")
            neueIndat.WriteLine("  538  554   P1       1.1479    0.2339")
            neueIndat.WriteLine("  555  739   K1       1.1338    0.1882")
            neueIndat.WriteLine("  740  890   N2       1.1698    2.5492")
            neueIndat.WriteLine("  891  987   M2       1.1835    2.2694")
            neueIndat.WriteLine("  988 1008   S2       1.1894    0.9672")
            neueIndat.WriteLine(" 1009 1121   K2       1.1831    0.8562")
            neueIndat.WriteLine(" 1122 1214   M3       1.0693    0.0000")

            neueIndat.Close()
        End Using

        'Readonly (Schreibschutz) machen
        System.IO.File.SetAttributes(pfadIndatNeu, IO.FileAttributes.ReadOnly)


        'gfortran compiliert mit "-mwindows", h71 etc
        'erzeugen einfach ein Doppelfenster. 
        '
        'Umsetzung erfolgt über die Classe Process aus System.Diagnostics.
        '•Verzeichnis festlegen
        '•Startfenstereigenschaften festlegen(Normal, Minimiert, Maximiert, Versteckt)
        '
        ' Run ETGTAB.EXE
        Dim objProzess As New Process
        ' Only a Win32Exception from starting the process is caught. It clears the read-only flag
        ' and returns 1 with the system message.
        Try
            objProzess.StartInfo.FileName = pfad & "\etgtab.exe"
            ' Shell execution is off, so the executable is started directly with the working
            ' folder below.
            objProzess.StartInfo.UseShellExecute = False
            'Startverzeichnis + (wird bei ETGTAB benötigt)
            objProzess.StartInfo.WorkingDirectory = pfad
            'Startfenster soll nicht sichtbar sein
            objProzess.StartInfo.CreateNoWindow = True
            ' Window hidden, and the call blocks until the external program exits.
            objProzess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            'Shell ausführen
            objProzess.Start()
            ' Warte, bis die Shell beended ist
            objProzess.WaitForExit()
            objProzess.Close()
        Catch eWin32 As System.ComponentModel.Win32Exception
            'Schreibschutz aufheben
            System.IO.File.SetAttributes(pfadIndatNeu, System.IO.FileAttributes.Normal)
            colFehler.Add(eWin32.Message)
            Return 1
        End Try

        'Schreibschutz aufheben
        System.IO.File.SetAttributes(pfadIndatNeu, System.IO.FileAttributes.Normal)

        ' The output file is expected in the same folder as the input file.
        Dim pfadAnwendung As String = pfad & "\etgtab.out"

        'Datei etgtab.out auslesen
        If Not System.IO.File.Exists(pfadAnwendung) Then
            colFehler.Add("Datei ETGTAB.OUT im Verzeichnis der Anwendung ETGTAB.exe nicht gefunden")
            Return 1
        End If

        Dim strZeile As String
        Dim lngZaehlerZeilen As Integer = 0
        ' uhrzeit must be "hh:mm:ss", since hour, minute and second are read by position and CInt
        ' throws on other text.
        Dim int_start_hour As Integer = CInt(uhrzeit.Substring(0, 2))
        Dim int_start_minuten As Integer = CInt(uhrzeit.Substring(3, 2))
        Dim int_start_seconds As Integer = CInt(uhrzeit.Substring(6, 2))

        ' The text rows just before and just at or after the reading time, which bracket it for
        ' interpolation.
        Dim pot_vorher As String = ""
        Dim pot_nachher As String = ""
        Dim pot_gef_vorher As Double = 0
        Dim pot_gef_nachher As Double = 0

        'Potentialtabelle öffnen
        Using objReader As System.IO.StreamReader = System.IO.File.OpenText(pfadAnwendung)
            Do
                lngZaehlerZeilen += 1
                strZeile = objReader.ReadLine()
                If strZeile Is Nothing Then
                    Exit Do
                End If
                ' The first 42 lines are skipped as header, and only lines longer than 24
                ' characters are tested.
                If lngZaehlerZeilen > 42 Then
                    If strZeile.Length > 24 Then
                        ' Hour is read from characters 10 to 11 and minute from 12 to 13. The
                        ' first row later in the hour, or in a later hour, is taken as the upper
                        ' bracket. Example: for 14:35, row 14:30 becomes the lower and 14:40 the
                        ' upper.
                        If CDbl(strZeile.Substring(9, 2)) > int_start_hour Or
                            (CDbl(strZeile.Substring(9, 2)) >= int_start_hour And
                             CDbl(strZeile.Substring(11, 2)) >= int_start_minuten) Then
                            pot_nachher = strZeile
                            Exit Do
                        End If
                        ' Each earlier row replaces the previous one, so the last row before the
                        ' time is kept as the lower bracket.
                        pot_vorher = strZeile
                    End If
                End If
                If strZeile Is Nothing Then Exit Do
            Loop
            objReader.Close()

            ' The potential value is read from characters 16 to 25 of each bracket row.
            pot_gef_vorher = Val(pot_vorher.Substring(15, 10))
            pot_gef_nachher = Val(pot_nachher.Substring(15, 10))

            ' dx is the bracket spacing in decimal hours. Val of the hour text plus the minute
            ' fraction adds up to a number.
            Dim dx As Double = Val(pot_nachher.Substring(9, 2) + Val(pot_nachher.Substring(11, 2) / 60) -
                                   Val(pot_vorher.Substring(9, 2) + Val(pot_vorher.Substring(11, 2) / 60)))
            'schrittzeit 10 min ->
            Dim zeitNachVorher As Double = int_start_hour + int_start_minuten / 60 + int_start_seconds / 60 / 60 - Val(pot_vorher.Substring(9, 2) + Val(pot_vorher.Substring(11, 2)) / 60)
            ' Linear interpolation in hours. Example: 14:35:00 between 14:30 (500.0) and 14:40
            ' (520.0) gives dx = 1/6, zeitNachVorher = 1/12 and korr = 510. Negated, times gFaktor 1.16 and
            ' divided by 10000, that gives -0.05916.
            korr = pot_gef_vorher + (pot_gef_nachher - pot_gef_vorher) / dx * zeitNachVorher
            'Korrigieren, Vorzeichenrichtige Ausgabe
            korr = -korr
            'Umrechnung Potential in mGal mittels Faktor
            korr = korr * gFaktor
            ' Umrechnung
            korr = korr / 10000
        End Using

        ' korr now holds the interpolated, sign-flipped, scaled tide amount.
        Return 0

    End Function

    ''' <summary>
    ''' Writes the compatibility layer for this exact executable path under the current user's
    ''' compatibility layers key. The key is created if it is missing.
    ''' </summary>
    Private Sub SetCompatibility(ByVal exePath As String, ByVal flags As String)
        Dim layersKey As String = "Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers"
        Using registryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(layersKey)
            registryKey.SetValue(exePath, flags, Microsoft.Win32.RegistryValueKind.String)
        End Using
    End Sub

    ''' <summary>
    ''' Removes the layer value for this path, if the key and the value exist. Otherwise it does
    ''' nothing.
    ''' </summary>
    Private Sub DeleteCompatibility(ByVal exePath As String)
        Dim layersKey As String = "Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers"
        Using registryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(layersKey, True)
            If registryKey IsNot Nothing AndAlso registryKey.GetValue(exePath) IsNot Nothing Then
                registryKey.DeleteValue(exePath)
            End If
        End Using
    End Sub


    'Gezeitenkorrektur Version Eternaanwendung ET34-ANA-V80
    Public Function GezeitenETERNA(ByRef colFehler As Collection,
                                   pfadEXE As String,
                                   pfadDatei As String,
                                   ByRef korr As Double,
                                   ByVal geoL As Double,
                                   ByVal geoB As Double,
                                   ByVal hoehe As Double,
                                   ByVal datum As String,
                                   ByVal uhrzeit As String,
                                   ByVal gFaktor As Double) _
        As Integer


        'Existiert Datei x64_et34-ana-v80-gnusim ?
        If Not System.IO.File.Exists(pfadEXE & "\et34-ana-v80-gnusim\x64_et34-ana-v80-gnusim.exe") Then
            ' Every required file is checked before any file is written. A missing one adds a
            ' message and returns 1.
            colFehler.Add("Datei x64_et34-ana-v80-gnusim.exe nicht gefunden")
            Return 1
        End If

        'Compatibility Mode für Eterna und Windows-Version auswählen
        If FrmOptionen.ChkETERNAkompatibilitaet.Checked Then
            ' Only six choices are offered here; any other leaves an empty layer text.
            Dim strEinstellungKompatibelfg As String = ""
            Dim etVersion As String = FrmOptionen.cbKompatibelEterna.SelectedItem.ToString
            If etVersion = "Windows XP (Service Pack 3)" Then strEinstellungKompatibelfg = "~ WINXPSP3"
            If etVersion = "Windows Vista" Then strEinstellungKompatibelfg = "~ VISTARTM"
            If etVersion = "Windows Vista (Service Pack 1)" Then strEinstellungKompatibelfg = "~ VISTASP1"
            If etVersion = "Windows Vista (Service Pack 2)" Then strEinstellungKompatibelfg = "~ VISTASP2"
            If etVersion = "Windows 7" Then strEinstellungKompatibelfg = "~ WIN7RTM"
            If etVersion = "Windows 8" Then strEinstellungKompatibelfg = "~ WIN8RTM"

            ' The full path of the executable inside its fixed subfolder is the registry value
            ' name, matching what DeleteCompatibility removes.
            SetCompatibility(pfadEXE & "\et34-ana-v80-gnusim\x64_et34-ana-v80-gnusim.exe", strEinstellungKompatibelfg)
        Else
            ' Kompatibilitaetsmode löschen
            DeleteCompatibility(pfadEXE & "\et34-ana-v80-gnusim\x64_et34-ana-v80-gnusim.exe")
        End If


        'Existiert Datensatz tamurahw-x.dat ?
        If Not System.IO.File.Exists(pfadEXE & "\commdat-v80\tamurahw-x.dat") Then
            ' Data files shared by the program are expected in a sibling folder of the
            ' executable's subfolder.
            colFehler.Add("Datei tamurahw-x.dat nicht gefunden")
            Return 1
        End If
        'Existiert Datensatz nonlinear.dat ?
        If Not System.IO.File.Exists(pfadEXE & "\commdat-v80\nonlinear.dat") Then
            colFehler.Add("Datei nonlinear.dat nicht gefunden")
            Return 1
        End If
        'Existiert Datei projectdir ?
        If Not System.IO.File.Exists(pfadEXE & "\et34-ana-v80-gnusim\projectdir") Then
            ' projectdir and project must already exist; they are overwritten below with the
            ' chosen project.
            colFehler.Add("Datei projectdir nicht gefunden")
            Return 1
        End If
        'Existiert Datei project ?
        If Not System.IO.File.Exists(pfadEXE & "\et34-ana-v80-gnusim\project") Then
            colFehler.Add("Datei project nicht gefunden")
            Return 1
        End If

        ' Init
        Dim pfadIni As String = ""

        ' Example: "projects\Auswertung\PRED\600\etm" gives pfadDatei2
        ' "projects\Auswertung\PRED\600\etm\", pfadDatei1 "PRED\600\etm\", project "Auswertung"
        ' and the INI "Auswertung-PRED-600-etm.INI" in that folder, the same layout as the default
        ' branch. With only two parts pfadDatei1 stays empty and the INI is "<project>.INI", as the
        ' options dialog names it.
        If pfadDatei <> "" And FrmOptionen.ChkfreiWaehlbarEternaDatei.Checked Then

            ' Built from the split path: pfadDatei1 skips the first two parts, and pfadDatei2
            ' keeps all of them, each ending in "\".
            Dim pfadDatei1 As String = ""
            Dim pfadDatei2 As String = ""
            ' Both slash kinds split the path. The second part is the project name written to the
            ' project file.
            Dim straryPfadDatei() As String = pfadDatei.Split("\"c, "/"c)
            'Die ersten Verzeichnisse wählen wir nicht aus, da die Datei in diesem Verzeichnis angelegt wird und liegenbleibt
            For i As Integer = 2 To straryPfadDatei.Length - 1
                pfadDatei1 = pfadDatei1 & straryPfadDatei(i) & "\"
            Next
            'Der vollständige Pfad wird angelegt
            For i As Integer = 0 To straryPfadDatei.Length - 1
                pfadDatei2 = pfadDatei2 & straryPfadDatei(i) & "\"
            Next

            'projectdir = projects\Auswertung\
            'PRED\600\etm\
            Using neueIndatProjectdir As New System.IO.StreamWriter(pfadEXE & "\et34-ana-v80-gnusim\projectdir")

                ' The first line holds the full relative folder and the second the part below the
                ' project.
                neueIndatProjectdir.WriteLine(pfadDatei2)
                neueIndatProjectdir.WriteLine(pfadDatei1)
            End Using

            ' ETERNA reads projectdir from its working folder, so a relative folder is taken from
            ' there too.
            pfadDatei = System.IO.Path.Combine(pfadEXE & "\et34-ana-v80-gnusim", pfadDatei)
            ' The project folder is created if needed; the INI file inside it must already exist.
            If Not System.IO.Directory.Exists(pfadDatei) Then
                System.IO.Directory.CreateDirectory(pfadDatei)
            End If

            'project-datei = Auswertung
            Using neueIndatProject As New System.IO.StreamWriter(pfadEXE & "\et34-ana-v80-gnusim\project")

                neueIndatProject.WriteLine(straryPfadDatei(1))

            End Using

            ' Example: "PRED\600\etm\" becomes "PRED-600-etm-", the last character is cut, and a
            ' leading "-" gives "-PRED-600-etm".
            If pfadDatei1 <> "" Then pfadDatei1 = "-" & pfadDatei1.Replace("\", "-").Substring(0, pfadDatei1.Length - 1)
            pfadIni = pfadDatei & "\" & straryPfadDatei(1) & pfadDatei1 & ".INI"
        Else
            'projectdir = 'projects\Auswertung\
            '             'PRED\600\etm\
            Using neueIndatProjectdir As New System.IO.StreamWriter(pfadEXE & "\et34-ana-v80-gnusim\projectdir")

                ' Default project: the same two lines as the custom branch, with a fixed folder.
                neueIndatProjectdir.WriteLine("projects\Auswertung\PRED\600\etm\")
                neueIndatProjectdir.WriteLine("PRED\600\etm\")
            End Using

            ' The fixed project folder is created if missing, but its INI file is not created
            ' here.
            If Not System.IO.Directory.Exists(pfadEXE & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm") Then
                System.IO.Directory.CreateDirectory(pfadEXE & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm")
            End If

            'project-datei = 'Auswertung
            Using neueIndatProject As New System.IO.StreamWriter(pfadEXE & "\et34-ana-v80-gnusim\project")

                neueIndatProject.WriteLine("Auswertung")

            End Using

            ' The fixed INI path matches the folder written to projectdir above.
            pfadIni = pfadEXE & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm\Auswertung-PRED-600-etm.INI"
        End If

        ' The INI must already exist; ReadAllLines throws on a missing file, and nothing here
        ' catches it.
        Dim sline As List(Of String) = System.IO.File.ReadAllLines(pfadIni).ToList

        ' Only keys already present are rewritten; a key missing from the file is not added.
        For u As Integer = 0 To sline.Count - 1
            If sline(u).StartsWith("SAMPLERATE=") Then
                sline(u) = "SAMPLERATE= 600"

            ElseIf sline(u).StartsWith("PREDICSPAN=") Then
                sline(u) = "PREDICSPAN=  144"

            ElseIf sline(u).StartsWith("ET34ANAVMN=") Then
                sline(u) = "ET34ANAVMN=  2"

            ElseIf sline(u).StartsWith("STATLATITU=") Then
                ' Six decimals, with a point as separator, regardless of culture.
                sline(u) = "STATLATITU= " & Replace(Format(geoB, "  0.000000"), ",", ".")

            ElseIf sline(u).StartsWith("STATLONITU=") Then
                sline(u) = "STATLONITU= " & Replace(Format(geoL, "  0.000000"), ",", ".")

            ElseIf sline(u).StartsWith("STATELEVAT=") Then
                sline(u) = "STATELEVAT= " & Replace(Format(hoehe, "   0.00000"), ",", ".")

            ElseIf sline(u).StartsWith("INITIALEPO=") Then
                ' Start epoch as year, month and day from a dd.mm.yyyy date, so the prediction
                ' begins at that day's start.
                sline(u) = "INITIALEPO= " & datum.Substring(6, 4) & "   " & datum.Substring(3, 2) & "   " & datum.Substring(0, 2)

            End If
        Next

        ' The INI is written back with the patched lines before the program starts.
        System.IO.File.WriteAllLines(pfadIni, sline)

        'gfortran compiliert mit "-mwindows", h71 etc
        'erzeugen einfach ein Doppelfenster. 
        '
        'Umsetzung erfolgt über die Classe Process aus System.Diagnostics.
        '•Verzeichnis festlegen
        '
        Dim objProzess As New Process
        Try
            objProzess.StartInfo.FileName = pfadEXE & "\et34-ana-v80-gnusim\x64_et34-ana-v80-gnusim.exe"
            objProzess.StartInfo.UseShellExecute = False
            ' Input and output are redirected so the loop below can answer the program's prompts.
            objProzess.StartInfo.RedirectStandardInput = True
            objProzess.StartInfo.RedirectStandardOutput = True
            objProzess.StartInfo.RedirectStandardError = True
            'Startfenster soll nicht sichtbar sein
            objProzess.StartInfo.CreateNoWindow = True
            objProzess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            'Startverzeichnis
            objProzess.StartInfo.WorkingDirectory = pfadEXE & "\et34-ana-v80-gnusim"

            Dim zeilentext As String = ""
            'Starten
            objProzess.Start()
            'Eingabedialog. Rückfragen des Programms werden mit yes beantwortet
            Do While Not objProzess.StandardOutput.EndOfStream
                ' Standard output is read line by line until it ends.
                zeilentext = objProzess.StandardOutput.ReadLine
                ' Only these two exact prompt lines, including leading spaces, are answered with
                ' "yes"; other lines are read and ignored.
                If zeilentext = "                Confirm with yes = continue or no = stop!" Or
                    zeilentext = "       To leave the program confirm with yes :" Then
                    objProzess.StandardInput.WriteLine("yes")
                End If
            Loop
            ' Warte, bis das Programm beendet ist
            objProzess.WaitForExit()
            objProzess.Close()
        Catch eWin32 As System.ComponentModel.Win32Exception
            ' Only a failure to start is caught here. A non-zero exit of the program is not
            ' checked.
            colFehler.Add(eWin32.Message)
            Return 1
        End Try

        ' Umrechnung Potential in Gezeitenkorrektur
        Dim lngZaehlerZeilen As Integer = 0
        ' As in GezeitenEXE, uhrzeit must be "hh:mm:ss".
        Dim int_start_hour As Integer = CInt(uhrzeit.Substring(0, 2))
        Dim int_start_minuten As Integer = CInt(uhrzeit.Substring(3, 2))
        Dim int_start_seconds As Integer = CInt(uhrzeit.Substring(6, 2))

        Dim pot_vorher As String = ""
        Dim pot_nachher As String = ""
        Dim pot_gef_vorher As Double = 0
        Dim pot_gef_nachher As Double = 0

        'Potentialtabelle öffnen
        Dim strZeile As String
        If pfadDatei <> "" And FrmOptionen.ChkfreiWaehlbarEternaDatei.Checked Then
            ' The prediction file has the INI's name, with ".INI" cut (four characters) and ".prd"
            ' added.
            pfadIni = pfadIni.Substring(0, pfadIni.Length - 4) & ".prd"
        Else
            ' Default project: the fixed output path next to the fixed INI.
            pfadIni = pfadEXE & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm\Auswertung-PRED-600-etm.prd"
        End If
        Using objReader As System.IO.StreamReader = System.IO.File.OpenText(pfadIni)
            Do
                lngZaehlerZeilen += 1
                strZeile = objReader.ReadLine()
                If strZeile Is Nothing Then
                    Exit Do
                End If
                ' The first 25 lines are skipped as header, and only lines longer than 24
                ' characters are tested.
                If lngZaehlerZeilen > 25 Then
                    If strZeile.Length > 24 Then
                        'In der ET34Ana-Version 8.0 ist die Uhrzeit hier anders dargestellt
                        'nicht lesbare Stunden bzw. Minuten werden als 0 gewertet
                        If Not Double.TryParse(strZeile.Substring(9, 2), Nothing) And Double.TryParse(strZeile.Substring(11, 2), Nothing) Then
                            ' Hour text unreadable, minute readable: the hour counts as 0, so only
                            ' a start hour of 0 with minutes at or past the start selects this
                            ' row.
                            If 0 > int_start_hour Or
                                (0 >= int_start_hour And
                                 Double.Parse(strZeile.Substring(11, 2)) >= int_start_minuten) Then
                                pot_nachher = strZeile
                                Exit Do
                            End If
                            pot_vorher = strZeile
                        ElseIf Double.TryParse(strZeile.Substring(9, 2), Nothing) And Not Double.TryParse(strZeile.Substring(11, 2), Nothing) Then
                            ' Minute text unreadable: it counts as 0, so a later hour, or the same
                            ' hour with a start minute of 0, selects this row.
                            If Double.Parse(strZeile.Substring(9, 2)) > int_start_hour Or
                                (Double.Parse(strZeile.Substring(9, 2)) >= int_start_hour And
                                 0 >= int_start_minuten) Then
                                pot_nachher = strZeile
                                Exit Do
                            End If
                            pot_vorher = strZeile
                        ElseIf Not Double.TryParse(strZeile.Substring(9, 2), Nothing) And Not Double.TryParse(strZeile.Substring(11, 2), Nothing) Then
                            ' Both unreadable: the row is selected only for a start time of hour 0
                            ' and minute 0.
                            If 0 > int_start_hour Or
                                (0 >= int_start_hour And
                                 0 >= int_start_minuten) Then
                                pot_nachher = strZeile
                                Exit Do
                            End If
                            pot_vorher = strZeile
                        Else
                            ' Both readable: the same rule as in GezeitenEXE.
                            If Double.Parse(strZeile.Substring(9, 2)) > int_start_hour Or
                                (Double.Parse(strZeile.Substring(9, 2)) >= int_start_hour And
                                 Double.Parse(strZeile.Substring(11, 2)) >= int_start_minuten) Then
                                pot_nachher = strZeile
                                Exit Do
                            End If
                            ' The last row before the reading time becomes the lower bracket.
                            pot_vorher = strZeile
                        End If
                    End If
                End If
                If strZeile Is Nothing Then Exit Do
            Loop
            objReader.Close()

            ' The potential is read from characters 16 to 25, as in the other output table.
            pot_gef_vorher = Val(pot_vorher.Substring(15, 10))
            pot_gef_nachher = Val(pot_nachher.Substring(15, 10))

            ' Bracket spacing in decimal hours.
            Dim dx As Double = Val(pot_nachher.Substring(9, 2) + Val(pot_nachher.Substring(11, 2) / 60) -
                                   Val(pot_vorher.Substring(9, 2) + Val(pot_vorher.Substring(11, 2) / 60)))
            'schrittzeit 10 min ->
            Dim zeitNachVorher As Double = int_start_hour + int_start_minuten / 60 + int_start_seconds / 60 / 60 - Val(pot_vorher.Substring(9, 2) + Val(pot_vorher.Substring(11, 2)) / 60)
            ' Same interpolation and conversion as in GezeitenEXE: a linear value at the reading
            ' time, negated, times gFaktor, divided by 10000.
            korr = pot_gef_vorher + (pot_gef_nachher - pot_gef_vorher) / dx * zeitNachVorher
            'Korrigieren, Vorzeichenrichtige Ausgabe
            korr = -korr
            'Umrechnung Potential in mGal mittels Faktor
            korr = korr * gFaktor
            ' Umrechnung
            korr = korr / 10000
        End Using

        Return 0

    End Function
    ''' <summary>
    ''' Rewrites a text file in place so that every CR is followed by a LF. Any exception is caught
    ''' and ignored, so the caller gets no sign of failure.
    ''' </summary>
    Public Sub FixFile(ByVal path As String)
        Try
            ' The file is opened for reading and writing with no sharing, so other handles cannot
            ' change it during the rewrite.
            Using fs As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                Dim s As String
                ' leaveOpen, so the stream can still be cut and rewritten below.
                Using sr As New IO.StreamReader(fs, System.Text.Encoding.UTF8, True, 1024, True)
                    ' Read as UTF-8, with encoding detection from a byte-order mark if there is
                    ' one.
                    s = sr.ReadToEnd
                End Using
                ' Every CR gets a LF after it, including a CR that already preceded a LF.
                s = s.Replace(vbCr, vbCrLf)
                ' The file is cut to zero length first, so a shorter result leaves no old bytes at
                ' the end.
                fs.SetLength(0)
                Using sw As New IO.StreamWriter(fs)
                    ' Written with the StreamWriter's default encoding, which is UTF-8.
                    sw.Write(s)
                End Using
            End Using
        Catch ex As Exception

        End Try

    End Sub

End Class
