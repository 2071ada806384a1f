''' <summary>
''' Holds one instrument reading (time, counter, dial and feedback values, indices) and turns it
''' into a corrected value. The property setters check the raw text and reset korrStatus. Korrektur
''' then applies, in fixed order, the manufacturer-table and feedback step, an optional earth-tide
''' term, an air-pressure term and a height-gradient term, building a running sum that ends in
''' korrWert and in the caller's korr argument. The tide term comes from one of two external
''' programs: the code writes their input files, starts them, waits, and linearly interpolates their
''' output table at the reading's time. Errors come back as a nonzero return, mostly with a text
''' added to colFehler, and the first failing step stops the chain; options are read from
''' FrmOptionen, and per-executable compatibility entries are set in or removed from the current
''' user's registry.
''' </summary>
Public Class ClsGravAblesung

    ' COMMENT: index P = laeuft von 1 aufwaerts
    ' index F = laeuft von 0 aufwaerts und bleibt in einem Block gleich
    ' index G = verändert sich mit jeder Schwingung, also nach jeweils 2 Messungen (Hin, Rueck)
    ' index M = laeuft von 0 aufwaerts ueber das gesamte Projekt mit enthaltenen Messdateien

    Private Const COL_NR As Integer = 0
    Private Const COL_ZEITHMS As Integer = 1
    Private Const COL_SCHEIBE As Integer = 2
    Private Const COL_FEEDBACK As Integer = 3
    Private Const COL_REDUZIERT As Integer = 4

    ''' <summary>
    ''' _uhrzeitHMS and _uhrzeitDez are written only by the UhrzeitHMS setter, which keeps the text
    ''' and the decimal hour in step.
    ''' </summary>
    Private _uhrzeitHMS As String
    Public Property UhrzeitHMS As String
        Get
            Return _uhrzeitHMS
        End Get
        Set(ByVal value As String)
            ' Only values of 5 or 8 characters with a colon at index 2 are kept; any other length
            ' or layout becomes 00:00:00 with a decimal hour of 0. A Nothing value fails on
            ' .Length, so callers must pass a string.
            If Not value.Length = 5 And Not value.Length = 8 Then
                Me._uhrzeitHMS = "00:00:00"
                Me._uhrzeitDez = 0
            ElseIf Not value.Substring(2, 1) = ":" Then
                Me._uhrzeitHMS = "00:00:00"
                Me._uhrzeitDez = 0
            Else
                If Not IsNumeric(value.Substring(0, 2)) Then
                    Me._uhrzeitHMS = "00:00:00"
                    Me._uhrzeitDez = 0
                End If
                If Not IsNumeric(value.Substring(3, 2)) Then
                    Me._uhrzeitHMS = "00:00:00"
                    Me._uhrzeitDez = 0
                End If
                Me._uhrzeitHMS = value

                ' The decimal hour is read from fixed positions: "14:30:15" gives 14 + 30/60 +
                ' 15/3600 = 14.504167, and the 5-character form "14:30" gives 14.5.
                If value.Length = 5 Then
                    Me._uhrzeitDez = Val(value.Substring(0, 2)) + Val(value.Substring(3, 2)) / 60
                End If
                If value.Length = 8 Then
                    Me._uhrzeitDez = Val(value.Substring(0, 2)) + Val(value.Substring(3, 2)) / 60 + Val(value.Substring(6, 2)) / 3600
                End If

            End If

            ' All four raw-value setters end by setting korrStatus to 0, so Init and any later
            ' edit leave it at 0.
            Me.korrStatus = 0
        End Set
    End Property
    Private _uhrzeitDez As Double
    ''' <summary>
    ''' Read-only, with no declared type; it changes only through the UhrzeitHMS setter.
    ''' </summary>
    Public ReadOnly Property UhrzeitDez
        Get
            Return Me._uhrzeitDez
        End Get
    End Property
    Private _zaehlwerk As String
    Public Property Zaehlwerk As String
        Get
            Return Me._zaehlwerk
        End Get
        Set(ByVal value As String)
            ' Non-numeric text is stored as "0", the Integer 0 turned into a string, so the CDbl
            ' calls in Korrektur still get a number.
            If Not IsNumeric(value) Then
                Me._zaehlwerk = 0
            Else
                Me._zaehlwerk = value
            End If

            Me.korrStatus = 0
        End Set
    End Property
    Private _zaehlscheibe As String
    Public Property Zaehlscheibe As String
        Get
            Return Me._zaehlscheibe
        End Get
        Set(ByVal value As String)
            ' Same rule as Zaehlwerk. Korrektur and Feedback divide this dial value by 1000 before
            ' adding it to the counter value.
            If Not IsNumeric(value) Then
                Me._zaehlscheibe = 0
            Else
                Me._zaehlscheibe = value
            End If
            Me.korrStatus = 0
        End Set
    End Property

    Private _feedback As String
    Public Property Feedback As String
        Get
            Return Me._feedback
        End Get
        Set(ByVal value As String)
            ' Only a numeric feedback recomputes korrWert from the current Zaehlwerk, Zaehlscheibe
            ' and the new feedback, so those two must be set first. A non-numeric feedback stores
            ' "0" and leaves korrWert as it was.
            If Not IsNumeric(value) Then
                Me._feedback = 0
            Else
                Me._feedback = value
                Me.korrWert = Val(Me.Zaehlwerk) + Val(Me.Zaehlscheibe / 1000) + Val(Me.Feedback)
            End If
            Me.korrStatus = 0
        End Set
    End Property

    Public bezeichnung As String
    Public indexP As String
    Public indexF As String
    Public indexG As String
    Public indexM As String         ' siehe COMMENT oben
    Public differenz As Double
    Public Aktiv As String          ' Schalter aktiv (1/0) der Ablesung, wie gelesen; leer, wenn die Zeile keinen hat

    ''' <summary>
    ''' Final corrected reading written by Korrektur. Init sets it to 0, and a numeric Feedback
    ''' assignment overwrites it with the uncorrected sum.
    ''' </summary>
    Public korrWert As Double
    ''' <summary>
    ''' Individual correction terms. Korrektur fills korrGez, korrDruck and korrHoehe through ByRef
    ''' arguments, while inside this class korrFeedb is only zeroed by Init.
    ''' </summary>
    Public korrFeedb As Double
    Public korrGez As Double
    Public korrDruck As Double
    Public korrHoehe As Double

    ''' <summary>
    ''' Set to 0 by every raw-value setter; nothing in this class assigns another value.
    ''' </summary>
    Public korrStatus As Integer

    ''' <summary>
    ''' Prepares a fresh reading: na becomes indexM, zw the counter value, and every other value and
    ''' correction term starts at 0.
    ''' </summary>
    Sub Init(ByVal na As String, ByVal zw As String)
        Me.bezeichnung = ""     ' Nummber muss erst bei der Ausgabe ausgerechnet werden
        Me.indexM = na

        ' Takes characters 11 to 18 of the current date-time text. That slice is hh:mm:ss when the
        ' culture prints a ten-character date and a space first, such as dd.MM.yyyy HH:mm:ss.
        ' Another format yields some other slice, which the setter turns into 00:00:00 if it fails
        ' the colon check; a shorter text makes Substring throw.
        Me.UhrzeitHMS = CStr(Now).Substring(11, 8)
        Me.Zaehlwerk = zw
        Me.Zaehlscheibe = 0
        ' Feedback is set after Zaehlwerk and Zaehlscheibe, and korrWert is zeroed after it,
        ' because the Feedback setter overwrites korrWert with the raw sum.
        Me.Feedback = 0
        Me.korrWert = 0
        Me.korrDruck = 0
        Me.korrHoehe = 0
        Me.korrGez = 0
        Me.korrFeedb = 0
    End Sub

    ''' <summary>
    ''' Runs the correction chain and returns 0, or the first nonzero code of a step; in that case
    ''' korrWert and korr are not written. The running value starts as counter plus dial/1000 and is
    ''' replaced, not added to, by the feedback step. The tide, pressure and height terms are then
    ''' added, each also kept in its own field, and korrGez keeps its earlier value when
    ''' gezeitenreduktion is False.
    ''' </summary>
    Function Korrektur(ByRef colFehler As Collection, _
                       ByVal gradiente As Double, ByVal luftdruckfaktor As Double, ByVal gFaktor As Double, _
                       ByVal gezeitenreduktion As Boolean, ByVal gezeitenkorrart As String, _
                       ByRef korr As Double, ByVal objFah As clsGravFahrt, ByVal objGms As clsGravGerät, _
                       ByVal objMes As clsGravMessung, ByVal objPkt As clsGravPunkt, _
                       ByVal objHt As clsGravHT) As Integer


        ' Voraussetzung zur Erstellung notwendige Objekte der anzureichernden Klasse angeliefert
        Dim retCode As Integer
        ' Alle relevanten Korrekturen nacheinander durchführen
        ' und in Ablesungsklasse kumulativ zur Gesamtkorrektur addieren
        ' ggf. Fehlermeldungen erzeugen
        ' kumulativen Wert wird in Aufrufliste gebracht

        Dim iEbenen As Integer

        Dim uhrzeit() As String

        Dim sollHT, z, f, zae, istHT, fomin, fohor, facht, faop, fata, mfact, mguni, faktorHT As Double
        Dim zaehlwerkScheibe As Double
        Dim sollFeedback As Double
        Dim istFeedback As Double
        Dim zeit As String

        Dim feedbackhor As Double

        ' Variablen fuer HT
        Dim ht0() As String
        Dim ht() As String
        Dim delta As Double
        Dim fometerhorizont As Double
        Dim leerzeichen() As Char = {" "}
        Dim fehlercode As Integer

        fehlercode = 0
        ' Counter plus dial in counter units: Zaehlwerk "2050" and Zaehlscheibe "300" give 2050.3.
        ' This value picks the table line and is then handed ByRef to KorrekturFeedback.
        zaehlwerkScheibe = CDbl(Me.Zaehlwerk) + CDbl(Me.Zaehlscheibe) / 1000

        zeit = "00:00:00"
        Dim stunde As Integer

        Dim indexFeedb As Integer
        ' Each table line is split on spaces into counter value, table value and factor. The loop
        ' keeps the last line whose first value does not exceed the reading and stops at the first
        ' one that does: with lines "2000 2010.5 1.001" and "2100 2110.6 1.002", 2050.3 keeps the
        ' first. objHt.ht must hold at least one line, since the checks below read its first and
        ' last lines.
        For iEbenen = 0 To objHt.ht.Count - 1
            ht = objHt.ht(iEbenen).split(leerzeichen, StringSplitOptions.RemoveEmptyEntries)
            If zaehlwerkScheibe < ht(0) Then Exit For
            sollHT = Val(ht(0))
            istHT = Val(ht(1))
            faktorHT = Val(ht(2))
        Next
        ' A reading below the first row or above the last row leaves faktorHT at 0.
        ' KorrekturFeedback then adds an error and returns 1.
        ht = objHt.ht(0).split(leerzeichen, StringSplitOptions.RemoveEmptyEntries)
        If zaehlwerkScheibe < ht(0) Then
            faktorHT = 0
        End If

        ht = objHt.ht(objHt.ht.Count - 1).split(leerzeichen, StringSplitOptions.RemoveEmptyEntries)
        If zaehlwerkScheibe > ht(0) Then
            faktorHT = 0
        End If

        uhrzeit = Me.UhrzeitHMS.Split(":")
        ' The hour field is combined with objFah.zeitbezug and objFah.zeitoffset and converted by
        ' CInt. Nothing wraps the result into 0 to 23, so the tide lookup sees the hour as
        ' computed.
        stunde = CInt(uhrzeit(0) + objFah.zeitbezug + objFah.zeitoffset)

        ' A reading stored as hh:mm gets ":00" appended, so the tide code can always read seconds
        ' at positions 6 and 7.
        If uhrzeit.Count > 2 Then
            zeit = Format(stunde, "00") & ":" & uhrzeit(1) & ":" & uhrzeit(2)
        Else
            zeit = Format(stunde, "00") & ":" & uhrzeit(1) & ":" & "00"
        End If
        ' The running value is passed ByRef as korr, so on success zaehlwerkScheibe already holds
        ' the feedback-corrected value and the assignment in the next branch leaves it unchanged.
        fehlercode = KorrekturFeedback(colFehler, zaehlwerkScheibe, Val(Me.Zaehlwerk), Val(Me.Zaehlscheibe), Val(Me.Feedback), sollHT, istHT, Val(faktorHT), Val(objHt.mf), Val(objHt.mg))
        If fehlercode = 0 Then ' kein Fehler aufgetreten
            zaehlwerkScheibe = zaehlwerkScheibe
        Else
            Return fehlercode
        End If

        ' Runs only on request. The term is computed for the point's coordinates and height and
        ' for the trip date at the shifted time, then added.
        If gezeitenreduktion Then
            fehlercode = KorrekturGezeiten(colFehler, Me.korrGez, gezeitenkorrart, _
                                           Val(objPkt.laenge), Val(objPkt.breite), _
                                           Val(objPkt.hoehe), objFah.datum, zeit, gFaktor)
            If fehlercode = 0 Then ' kein Fehler aufgetreten
                zaehlwerkScheibe = zaehlwerkScheibe + Me.korrGez
            Else : Return fehlercode
            End If
        End If

        ' Korrektur fuer Luftdruck (Geraetecharakteristik)
        fehlercode = KorrekturDruck(colFehler, Me.korrDruck, Val(objPkt.hoehe), Val(objMes.luftdruck), luftdruckfaktor)
        ' The pressure term uses the point's height for the standard-atmosphere pressure and the
        ' measurement's luftdruck as the observed value.
        If fehlercode = 0 Then ' kein Fehler aufgetreten
            zaehlwerkScheibe = zaehlwerkScheibe + Me.korrDruck
        Else : Return fehlercode
        End If

        ' Korrektur km die Gradiente 
        fehlercode = KorrekturHoehe(colFehler, Me.korrHoehe, Val(objMes.hoehe), Val(objHt.dh), gradiente)
        ' The height term compares the measurement's setup height objMes.hoehe with the table's
        ' reference height objHt.dh.
        If fehlercode = 0 Then ' kein Fehler aufgetreten
            zaehlwerkScheibe = zaehlwerkScheibe + Me.korrHoehe
        Else : Return fehlercode
        End If

        ' Only a fully successful chain reaches this point, so korrWert and the caller's korr are
        ' always written together.
        Me.korrWert = zaehlwerkScheibe
        korr = zaehlwerkScheibe

        Return 0
    End Function

    ''' <summary>
    ''' A faktorHT of 0 is the marker Korrektur uses for a reading outside the table. It is rejected
    ''' before any arithmetic and leaves korr untouched.
    ''' </summary>
    Function KorrekturFeedback(ByRef colFehler As Collection, ByRef korr As Double, ByVal zaehlwerk As Double, _
                               ByVal zaehlscheibe As Double, ByVal feedback As Double, _
                               ByVal sollHT As Double, ByVal istHT As Double, _
                               ByVal faktorHT As Double, ByVal mf As Double, _
                               ByVal mg As Double) As Double

        ' BERECHNUNG feedbackhor  in nochmals interpolieren 
        ' zwecks scheibenweiser interpolation um den Fehler fortzubringen bei Scheibenweiser korrektion durch Scheibe
        ' hilfsweise Trick als gerade Ablesung berechnen als Interpolationsergebnis

        If faktorHT = 0 Then
            ' keine brauchbare HT
            colFehler.Add("Der Umfang der Herstellertabelle ist unzureichend für die Feedbackkorrektur")
            Return 1
        End If

        korr = feedback * mf
        korr = zaehlwerk + zaehlscheibe / 1000 + korr
        korr = istHT + faktorHT * (korr - sollHT)
        korr = korr * mg

        Return 0
    End Function

    ''' <summary>
    ''' Compares the measured pressure with the international-standard-atmosphere pressure at hoehe,
    ''' 1013.25 × (1 − 0.0065·h/288.15)^5.2559, computed as Exp(Log(...)·5.2559), and scales the
    ''' difference by faktor/1000. At h = 0 and druck 1000 the difference is −13.25, so faktor 0.3
    ''' gives −0.003975. From about 44331 m the logarithm's argument is zero or negative and the
    ''' result is not a number. Always returns 0 and adds nothing to colFehler.
    ''' </summary>
    Function KorrekturDruck(ByRef colFehler As Collection, ByRef korr As Double, ByVal hoehe As Double, _
                             ByVal druck As Double, ByVal faktor As Double) As Integer
        ' Vorzeichenkorrektur nach MGthn013
        ' Korrektur mit CG-3 Inst.Calibration Manual (2007) Seite 34: Pressure gradient (Air pressure / atmospheric pressure effect)
        ' Vorzeichen beachten (?)
        korr = faktor * (druck - 1013.25 * Math.Exp(Math.Log(1 - 0.0065 * hoehe / 288.15) * 5.2559)) / 1000
        Return 0
    End Function

    ''' <summary>
    ''' Linear gradient term. With gradiente 0.3, aufstellungshoehe 1.2 and bezugshoehe 0.2 the term
    ''' is −0.3 × 1.0 = −0.3, so for a positive gradient a higher setup lowers the value. Always
    ''' returns 0.
    ''' </summary>
    Function KorrekturHoehe(ByRef colFehler As Collection, ByRef korr As Double, ByVal aufstellungshoehe As Double, _
                                ByVal bezugshoehe As Double, ByVal gradiente As Double) As Integer
        ' Korrektion aufgrund der Gradienten, an jeder Station anbringen
        ' Vorzeichen beachten (?)
        korr = -gradiente * (aufstellungshoehe - bezugshoehe)
        Return 0
    End Function

    ''' <summary>
    ''' Chooses how the tide term is computed. The two program modes set up paths and delegate;
    ''' "DLL" returns 0 without touching korr, and any other text returns 1 without adding a message
    ''' to colFehler.
    ''' </summary>
    Function KorrekturGezeiten(ByRef colFehler As Collection, ByRef korr As Double, _
                               ByVal art As String, ByVal geoL As Double, ByVal geoB As Double, _
                               ByVal hoehe As Double, ByVal datum As String, ByVal uhrzeit As String, _
                               ByVal gFaktor As Double) As Integer
        ' Korrektion der Gezeiten 
        ' Vorzeichen und Summand beachten ??

        ' Eingabewerte bisher 
        ' Kordinaten geoB,geoL und Hoehe im m im WGS84 Global Reference System
        ' Erdneigung 24 stuendig
        ' Initialzeit festlegen: Jahr, Mo, Tag, Std, 
        ' Delta t konstant 600 s

        Dim fehlercode As Integer

        ' überprüft die Art: DLL, EXE, KEIN
        If Not (art = "ETERNAEXE" Or art = "ETGTABEXE" Or art = "DLL") Then
            Return 1
        Else
            If art = "ETGTABEXE" Then

                Dim PfadEtgtab As String
                Dim PfadETGTABstandard As String

                PfadEtgtab = FrmOptionen.txtExeEtgtab.Text
                ' The program folder is the application folder unless free choice is enabled and a
                ' path other than the bare file name is given; in that case the given file's
                ' folder is used.
                If FrmOptionen.txtExeEtgtab.Text.ToLower = "etgtab.exe" Or FrmOptionen.txtExeEtgtab.Text = "" Or FrmOptionen.ChkfreiWaehlenEtgtabEXE.Checked = False Then
                    PfadEtgtab = IO.Path.GetDirectoryName(Application.ExecutablePath)
                Else
                    PfadEtgtab = IO.Path.GetDirectoryName(PfadEtgtab)
                End If
                PfadETGTABstandard = ""
                ' With the storage option on, the program, its data file and three runtime
                ' libraries are copied once into a folder under the user's temp path, and the
                ' program runs there. Files already present are not replaced, so later changes in
                ' the source folder are not copied. The source folder must hold all five files, or
                ' File.Copy throws.
                If FrmOptionen.ChkAblageETGTABdaten.Checked Then
                    PfadETGTABstandard = IO.Path.Combine(IO.Path.GetTempPath(), "ETGTAB")
                    If Not IO.Directory.Exists(PfadETGTABstandard) Then
                        IO.Directory.CreateDirectory(PfadETGTABstandard)
                    End If

                    If Not IO.File.Exists(PfadETGTABstandard & "\etcpot.uft") Then
                        IO.File.Copy(PfadEtgtab & "\etcpot.uft", PfadETGTABstandard & "\etcpot.uft")
                    End If

                    If Not IO.File.Exists(PfadETGTABstandard & "\etgtab.exe") Then
                        IO.File.Copy(PfadEtgtab & "\etgtab.exe", PfadETGTABstandard & "\etgtab.exe")
                    End If
                    If Not IO.File.Exists(PfadETGTABstandard & "\libgcc_s_dw2-1.dll") Then
                        IO.File.Copy(PfadEtgtab & "\libgcc_s_dw2-1.dll", PfadETGTABstandard & "\libgcc_s_dw2-1.dll")
                    End If
                    If Not IO.File.Exists(PfadETGTABstandard & "\libgfortran-3.dll") Then
                        IO.File.Copy(PfadEtgtab & "\libgfortran-3.dll", PfadETGTABstandard & "\libgfortran-3.dll")
                    End If
                    If Not IO.File.Exists(PfadETGTABstandard & "\libquadmath-0.dll") Then
                        IO.File.Copy(PfadEtgtab & "\libquadmath-0.dll", PfadETGTABstandard & "\libquadmath-0.dll")
                    End If
                    fehlercode = GezeitenEXE(colFehler, PfadETGTABstandard, korr, geoL, geoB, hoehe, datum, uhrzeit, gFaktor)
                Else

                    fehlercode = GezeitenEXE(colFehler, PfadEtgtab, korr, geoL, geoB, hoehe, datum, uhrzeit, gFaktor)
                End If

                Return fehlercode
            End If

            If art = "ETERNAEXE" Then
                Dim PfadETERNA As String
                Dim PfadETERNADateien As String

                PfadETERNA = FrmOptionen.txtExeETERNA.Text
                ' Default is the application folder plus a fixed subfolder. Otherwise the
                ' configured executable's folder is taken and its last segment dropped, so
                ' "C:\T\sub\prog.exe" becomes "C:\T", the root under which GezeitenETERNA looks
                ' for its subfolders.
                If FrmOptionen.txtExeETERNA.Text.ToLower = "x64_et34-ana-v80-gnusim.exe" Or FrmOptionen.txtExeETERNA.Text = "" Then
                    PfadETERNA = IO.Path.GetDirectoryName(Application.ExecutablePath)
                    PfadETERNA &= "\et34-x-v80-gnusim"
                Else
                    PfadETERNA = IO.Path.GetDirectoryName(PfadETERNA)
                    Dim pfadeterna_zerlegt = PfadETERNA.Split(New Char() {"\"c, "/"c})
                    Dim gekürztePfad As String = ""
                    For i = 0 To pfadeterna_zerlegt.Count - 2
                        gekürztePfad &= pfadeterna_zerlegt(i) & "\"
                    Next
                    PfadETERNA = gekürztePfad.Substring(0, gekürztePfad.Length - 1)
                End If

                ' Passed on unchanged; an empty text makes GezeitenETERNA use its built-in default
                ' project.
                PfadETERNADateien = FrmOptionen.txtExeETERNADateien.Text

                Return GezeitenETERNA(colFehler, PfadETERNA, PfadETERNADateien, korr, geoL, geoB, hoehe, datum, uhrzeit, gFaktor)
            Else
                Return 0
            End If


        End If
    End Function


    ''' <summary>
    ''' Runs the tide program for the whole day of datum and reads back the value at uhrzeit. It
    ''' writes the fixed-layout input file, starts the program hidden, waits, then interpolates the
    ''' output table between the two lines around the time. The result is negated, multiplied by
    ''' gFaktor and divided by 10000 into korr. Returns 1 with a message if an input file is
    ''' missing, the process cannot start or no output file appears.
    ''' </summary>
    Function GezeitenEXE(ByRef colFehler As Collection, ByVal pfad As String, ByRef korr As Double, _
                         ByVal geoL As Double, ByVal geoB As Double, ByVal hoehe As Double, _
                         ByVal datum As String, ByVal uhrzeit As String, ByVal gFaktor As Double) As Integer
        Dim fehlercode As Integer
        Dim pathProgram As String
        Dim objProc As System.Diagnostics.Process
        Dim arrCommands() As Char = {" "}
        Dim strCommands() As String
        Dim strZeilen As String

        Dim pathcommands As String
        Dim anzZeilen As Integer
        Dim zeitStd As Integer
        Dim zeitMin As Integer
        Dim zeitSec As Integer

        Dim zeileUnten As String
        Dim zeileOben As String
        Dim zeileWert1 As Double
        Dim zeileWert2 As Double

        ' benötigte Variablen für Report vom Programm
        Dim korrekturStd As Double
        Dim korrekturSec As Double


        ' ChDir changes the current directory of the whole process, not only of this call. The
        ' child process relies on it when no working directory is set below.
        ChDir(pfad)

        ' Both required files are checked before anything is written, so a missing installation
        ' returns 1 without touching the registry or the input file.
        If Not System.IO.File.Exists(pfad & "\etcpot.uft") Then
            ' Datei existiert nicht
            colFehler.Add("Datei ETCPOT.UFT im Verzeichnis der Anwendung ETGTAB.exe nicht gefunden")
            Return 1
        End If

        If Not System.IO.File.Exists(pfad & "\etgtab.exe") Then
            ' Datei existiert nicht
            colFehler.Add("Datei ETGTAB.EXE nicht gefunden")
            Return 1
        End If

        ' The compatibility layer of the item chosen in the list is written to HKCU
        ' AppCompatFlags\Layers with the exe path as value name. A selection not listed writes an
        ' empty string. With the option off, any existing entry is removed.
        If FrmOptionen.ChkETGTABkompatibilitaet.Checked Then
            Dim Kompatibel As String = ""
            If FrmOptionen.cbKompatibelEtgtab.Text = "Windows 98 / Windows Me" Then
                Kompatibel = "~ WIN98"
            ElseIf FrmOptionen.cbKompatibelEtgtab.Text = "Windows 95" Then
                Kompatibel = "~ WIN95"
            ElseIf FrmOptionen.cbKompatibelEtgtab.Text = "Windows XP (Service Pack 2)" Then
                Kompatibel = "~ WINXPSP2"
            ElseIf FrmOptionen.cbKompatibelEtgtab.Text = "Windows XP (Service Pack 3)" Then
                Kompatibel = "~ WINXPSP3"
            ElseIf FrmOptionen.cbKompatibelEtgtab.Text = "Windows Vista" Then
                Kompatibel = "~ VISTARTM"
            ElseIf FrmOptionen.cbKompatibelEtgtab.Text = "Windows Vista (Service Pack 1)" Then
                Kompatibel = "~ VISTASP1"
            ElseIf FrmOptionen.cbKompatibelEtgtab.Text = "Windows Vista (Service Pack 2)" Then
                Kompatibel = "~ VISTASP2"
            ElseIf FrmOptionen.cbKompatibelEtgtab.Text = "Windows 7" Then
                Kompatibel = "~ WIN7RTM"
            ElseIf FrmOptionen.cbKompatibelEtgtab.Text = "Windows 8" Then
                Kompatibel = "~ WIN8RTM"
            End If
            SetCompatibility(pfad & "\etgtab.exe", Kompatibel)
        Else
            DeleteCompatibility(pfad & "\etgtab.exe")
        End If

        pathcommands = ""
        pathcommands = pfad & "\etgtab.inp"

        Using outputfile As New IO.StreamWriter(pathcommands)
            Dim wert As String = ""

            ' Coordinates are formatted with the current culture and every comma is turned into a
            ' point, so a culture with decimal commas still writes points; the leading spaces in
            ' the pattern pad each value.
            wert = Replace(Format(geoB, "  0.0000"), ",", ".", 1)
            outputfile.WriteLine("Ellipsoidal latitude  in degree:         " & wert)

            wert = Replace(Format(geoL, "  0.0000"), ",", ".", 1)
            outputfile.WriteLine("Ellipsoidal longitude in degree:          " & wert)

            wert = Replace(Format(hoehe, "   0.000"), ",", ".", 1)
            outputfile.WriteLine("Ellipsoidal height in meter:            " & wert)

            outputfile.WriteLine("Gravity in m/s**2:                           0.000")
            outputfile.WriteLine("Azimuth in degree clockwise from north:      0.000")
            outputfile.WriteLine("Earth tide component (-1...9):                   0")
            outputfile.WriteLine("Printout of tidal potential (0...2):             0")
            ' The epoch is read from fixed positions of datum: year at 6–9, month at 3–4, day at
            ' 0–1. So datum must look like dd.mm.yyyy with single-character separators. The hour
            ' is always 0, and the run covers 24 hours in 600-second steps, 144 intervals from
            ' midnight.
            outputfile.WriteLine("Initial epoch (YYMMDDHH):                     " & datum.Substring(6, 4) & "   " & datum.Substring(3, 2) & "   " & datum.Substring(0, 2) & "  0")
            outputfile.WriteLine("Number of hours:                               024")
            outputfile.WriteLine("Time interval in secs:                         600")
            outputfile.WriteLine("Tidal potential (0...3):                         2")
            outputfile.WriteLine("Tides for a rigid Earth (IRIGID=1)               0")
            outputfile.WriteLine(" Gravimetric tides for NN")
            outputfile.WriteLine(" Parameters from DSGNTIDE.PAR von")
            outputfile.WriteLine(" Prof. Wenzel")
            outputfile.WriteLine(" Start at 1990.03.29.")
            outputfile.WriteLine("")
            outputfile.WriteLine("")
            outputfile.WriteLine("")
            outputfile.WriteLine("")
            outputfile.WriteLine("")
            outputfile.WriteLine("")
            outputfile.WriteLine("   11")
            outputfile.WriteLine("    1    1 M0S0       1.0000    0.0000")
            outputfile.WriteLine("    2  285   MF       1.1851    0.1651")
            outputfile.WriteLine("  286  428   Q1       1.1515   -0.2076")
            outputfile.WriteLine("  429  537   O1       1.1486    0.0457")
            outputfile.WriteLine("  538  554   P1       1.1479    0.2339")
            outputfile.WriteLine("  555  739   K1       1.1338    0.1882")
            outputfile.WriteLine("  740  890   N2       1.1698    2.5492")
            outputfile.WriteLine("  891  987   M2       1.1835    2.2694")
            outputfile.WriteLine("  988 1008   S2       1.1894    0.9672")
            outputfile.WriteLine(" 1009 1121   K2       1.1831    0.8562")
            outputfile.WriteLine(" 1122 1214   M3       1.0693    0.0000")
            outputfile.Close()
        End Using

        objProc = New System.Diagnostics.Process()

        Try
            ' WorkingDirectory is set only with the storage option. Otherwise the child starts in
            ' the current directory, which ChDir already set to the same folder.
            If FrmOptionen.ChkAblageETGTABdaten.Checked Then
                objProc.StartInfo.WorkingDirectory = pfad
                objProc.StartInfo.FileName = pfad & "\etgtab.exe"
            Else
                objProc.StartInfo.FileName = pfad & "\etgtab.exe"
            End If

            objProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            objProc.Start()
            ' WaitForExit has no timeout, so the caller waits for as long as the program runs.
            ' Only a Win32Exception from starting is turned into an error code.
            objProc.WaitForExit()
            objProc.Close()

        Catch ex As System.ComponentModel.Win32Exception
            colFehler.Add(ex.Message)
            Return 1
        End Try

        pathcommands = pfad & "\etgtab.out"
        If Not System.IO.File.Exists(pathcommands) Then
            ' Datei existiert nicht
            colFehler.Add("Datei ETCPOT.OUT im Verzeichnis der Anwendung ETGTAB.exe nicht gefunden")
            Return 1
        End If

        anzZeilen = 0
        ' The target time must be hh:mm:ss; Korrektur pads the seconds so these fixed positions
        ' exist.
        zeitStd = uhrzeit.Substring(0, 2)
        zeitMin = uhrzeit.Substring(3, 2)
        zeitSec = uhrzeit.Substring(6, 2)
        zeileOben = ""
        zeileUnten = ""
        zeileWert1 = 0
        zeileWert2 = 0

        Using objGezeiten As System.IO.StreamReader = System.IO.File.OpenText(pathcommands)
            Do
                anzZeilen = anzZeilen + 1
                strZeilen = objGezeiten.ReadLine
                If strZeilen Is Nothing Then Exit Do
                If anzZeilen <= 42 Then Continue Do
                If strZeilen.Length <= 24 Then Continue Do
                If CDbl(strZeilen.Substring(9, 2)) > zeitStd Or (CDbl(strZeilen.Substring(9, 2)) >= zeitStd And CDbl(strZeilen.Substring(11, 2)) >= zeitMin) Then
                    zeileUnten = strZeilen
                    Exit Do
                Else
                    zeileOben = strZeilen
                End If

            Loop While strZeilen IsNot Nothing

            objGezeiten.Close()

            zeileWert1 = Val(zeileOben.Substring(15, 10))
            zeileWert2 = Val(zeileUnten.Substring(15, 10))

            ' Worked case: target 10:25:30, zeileOben 10:20 with 40.0 and zeileUnten 10:30 with
            ' 50.0 give a line gap of 1/6 h and an offset of 0.091667 h. So korr = 40 + 10 / (1/6)
            ' × 0.091667 = 45.5; negated, times gFaktor 1.16 and divided by 10000 this is
            ' −0.005278.
            Dim deltaTZeilen1 As Double = Val(CDbl(zeileUnten.Substring(9, 2)) + Val(CDbl(zeileUnten.Substring(11, 2)) / 60) - Val(CDbl(zeileOben.Substring(9, 2)) + Val(CDbl(zeileOben.Substring(11, 2)) / 60)))
            Dim deltaTuhrzeit As Double = zeitStd + zeitMin / 60 + zeitSec / 60 / 60 - Val(CDbl(zeileOben.Substring(9, 2)) + Val(zeileOben.Substring(11, 2)) / 60)

            korr = zeileWert1 + (zeileWert2 - zeileWert1) / deltaTZeilen1 * deltaTuhrzeit

            korr = -korr
            korr = korr * gFaktor
            korr = korr / 10000
        End Using

        Return 0

    End Function

    ''' <summary>
    ''' Creates the per-user compatibility key if it does not exist and stores flags as a string
    ''' value named by the full executable path, replacing any earlier value.
    ''' </summary>
    Private Sub SetCompatibility(ByVal exePath As String, ByVal flags As String)
        Dim keyPath As String = "Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers"
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(keyPath)
        key.SetValue(exePath, flags, Microsoft.Win32.RegistryValueKind.String)
        key.Close()
    End Sub

    ''' <summary>
    ''' Opens the key for writing and removes the value only when both key and value exist, so a
    ''' missing entry causes no error.
    ''' </summary>
    Private Sub DeleteCompatibility(ByVal exePath As String)
        Dim keyPath As String = "Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers"
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyPath, True)
            If Not key Is Nothing Then
                If Not key.GetValue(exePath) Is Nothing Then
                    key.DeleteValue(exePath)
                End If
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Runs the second tide program through its project files. It checks the executable and its
    ''' data files, writes projectdir and project to point at the chosen folder, and rewrites the
    ''' station and timing keys of the project's INI file. It then starts the program with a
    ''' redirected console, answers its confirmation prompts, and interpolates the .prd output with
    ''' the same bracketing and scaling as GezeitenEXE. Returns 1 with a message when a required
    ''' file is missing or the process cannot start.
    ''' </summary>
    Function GezeitenETERNA(ByRef colFehler As Collection, ByVal pfadEXE As String, ByVal pfadDatei As String, ByRef korr As Double, _
                         ByVal geoL As Double, ByVal geoB As Double, ByVal hoehe As Double, ByVal datum As String, _
                         ByVal uhrzeit As String, ByVal gFaktor As Double) As Integer

        Dim fehlercode As Integer
        Dim pathProgram As String
        Dim objProc As System.Diagnostics.Process

        Dim arrCommands() As Char = {" "}
        Dim strCommands() As String
        Dim strZeilen As String

        Dim pathcommands As String
        Dim anzZeilen As Integer
        Dim zeitStd As Integer
        Dim zeitMin As Integer
        Dim zeitSec As Integer

        Dim zeileUnten As String
        Dim zeileOben As String
        Dim zeileWert1 As Double
        Dim zeileWert2 As Double

        ' benötigte Variablen für Report vom Programm
        Dim korrekturStd As Double
        Dim korrekturSec As Double

        ChDir(pfadEXE)


        ' The executable is checked first, but the compatibility entry is written before the data
        ' files are checked, so a later missing file still leaves the registry changed.
        If Not System.IO.File.Exists(pfadEXE & "\et34-ana-v80-gnusim\x64_et34-ana-v80-gnusim.exe") Then
            ' Datei existiert nicht
            colFehler.Add("Datei x64_et34-ana-v80-gnusim.exe nicht gefunden")
            Return 1
        End If

        If FrmOptionen.ChkETERNAkompatibilitaet.Checked Then
            Dim Kompatibel As String = ""
            ' SelectedItem must not be Nothing here, since ToString is called on it; an unlisted
            ' item leaves an empty flag string.
            Dim kompatibleSoftwareumgebung As String = FrmOptionen.cbKompatibelEterna.SelectedItem.ToString

            If kompatibleSoftwareumgebung = "Windows XP (Service Pack 3)" Then
                Kompatibel = "~ WINXPSP3"
            ElseIf kompatibleSoftwareumgebung = "Windows Vista" Then
                Kompatibel = "~ VISTARTM"
            ElseIf kompatibleSoftwareumgebung = "Windows Vista (Service Pack 1)" Then
                Kompatibel = "~ VISTASP1"
            ElseIf kompatibleSoftwareumgebung = "Windows Vista (Service Pack 2)" Then
                Kompatibel = "~ VISTASP2"
            ElseIf kompatibleSoftwareumgebung = "Windows 7" Then
                Kompatibel = "~ WIN7RTM"
            ElseIf kompatibleSoftwareumgebung = "Windows 8" Then
                Kompatibel = "~ WIN8RTM"
            End If
            SetCompatibility(pfadEXE & "\et34-ana-v80-gnusim\x64_et34-ana-v80-gnusim.exe", Kompatibel)
        Else
            DeleteCompatibility(pfadEXE & "\et34-ana-v80-gnusim\x64_et34-ana-v80-gnusim.exe")
        End If


        If Not System.IO.File.Exists(pfadEXE & "\commdat-v80\tamurahw-x.dat") Then
            ' Datei existiert nicht
            colFehler.Add("Datei tamurahw-x.dat nicht gefunden")
            Return 1
        End If

        If Not System.IO.File.Exists(pfadEXE & "\commdat-v80\nonlinear.dat") Then
            ' Datei existiert nicht
            colFehler.Add("Datei nonlinear.dat nicht gefunden")
            Return 1
        End If

        ' projectdir and project must already exist, even though both are overwritten below.
        If Not System.IO.File.Exists(pfadEXE & "\et34-ana-v80-gnusim\projectdir") Then
            ' Datei existiert nicht
            colFehler.Add("Datei projectdir nicht gefunden")
            Return 1
        End If

        If Not System.IO.File.Exists(pfadEXE & "\et34-ana-v80-gnusim\project") Then
            ' Datei existiert nicht
            colFehler.Add("Datei project nicht gefunden")
            Return 1
        End If


        pathcommands = ""
        ' With pfadDatei set, segment 1 becomes the project name and the segments after it the sub
        ' path. Example: "D:\E\PRED\600" gives project "E", projectdir lines "D:\E\PRED\600\" and
        ' "PRED\600\", and INI file "D:\E\PRED\600\E-PRED-600.INI". A folder one level below the
        ' drive, "D:\E", gives an empty sub path and the INI file "D:\E\E.INI".
        If Not pfadDatei = "" Then

            Dim lokalisierungsdatei As String = ""
            Dim lokalisierungsdatei_bearbeitung() As String = pfadDatei.Split(New Char() {"\"c, "/"c})

            For i = 2 To lokalisierungsdatei_bearbeitung.Length - 1
                lokalisierungsdatei &= lokalisierungsdatei_bearbeitung(i) & "\"
            Next

            Using outputfile As New IO.StreamWriter(pfadEXE & "\et34-ana-v80-gnusim\projectdir")
                outputfile.WriteLine(pfadDatei & "\")
                outputfile.WriteLine(lokalisierungsdatei)

            End Using

            ' The folder is created if needed, but the INI file inside it is read below and must
            ' already exist.
            If Not IO.Directory.Exists(pfadDatei) Then
                IO.Directory.CreateDirectory(pfadDatei)
            End If

            Using outputfile As New IO.StreamWriter(pfadEXE & "\et34-ana-v80-gnusim\project")

                outputfile.WriteLine(lokalisierungsdatei_bearbeitung(1))

            End Using

            lokalisierungsdatei = lokalisierungsdatei.Replace("\", "-")
            If lokalisierungsdatei <> "" Then lokalisierungsdatei = "-" & lokalisierungsdatei.Substring(0, lokalisierungsdatei.Length - 1)

            pathcommands = pfadDatei & "\" & lokalisierungsdatei_bearbeitung(1) & lokalisierungsdatei & ".INI"


        Else
            ' Without a data folder, a fixed project named Auswertung under the program folder is
            ' used, with its INI file at the fixed path set below.
            Using outputfile As New IO.StreamWriter(pfadEXE & "\et34-ana-v80-gnusim\projectdir")
                outputfile.WriteLine("projects\Auswertung\PRED\600\etm\")
                outputfile.WriteLine("PRED\600\etm\")

            End Using


            If Not IO.Directory.Exists(pfadEXE & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm") Then
                IO.Directory.CreateDirectory(pfadEXE & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm")
            End If


            Using outputfile As New IO.StreamWriter(pfadEXE & "\et34-ana-v80-gnusim\project")
                outputfile.WriteLine("Auswertung")

            End Using

            pathcommands = pfadEXE & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm\Auswertung-PRED-600-etm.INI"

        End If

        ' Only lines starting with the listed keys are replaced; keys missing from the file are
        ' not added. The epoch uses the same dd.mm.yyyy positions of datum as GezeitenEXE but
        ' writes no hour.
        Dim lines As List(Of String) = System.IO.File.ReadAllLines(pathcommands).ToList()

        Dim iZeile As Integer
        For iZeile = 0 To lines.Count - 1

            If lines(iZeile).StartsWith("SAMPLERATE=") Then
                lines(iZeile) = "SAMPLERATE= 600"
            ElseIf lines(iZeile).StartsWith("PREDICSPAN=") Then
                lines(iZeile) = "PREDICSPAN=  144"
            ElseIf lines(iZeile).StartsWith("ET34ANAVMN=") Then
                lines(iZeile) = "ET34ANAVMN=  2"
            ElseIf lines(iZeile).StartsWith("STATLATITU=") Then
                ' Latitude and longitude get six decimals and elevation five, with commas turned
                ' into points as in GezeitenEXE.
                Dim wert = Replace(Format(geoB, "  0.000000"), ",", ".", 1)
                lines(iZeile) = "STATLATITU= " & wert
            ElseIf lines(iZeile).StartsWith("STATLONITU=") Then
                Dim wert = Replace(Format(geoL, "  0.000000"), ",", ".", 1)
                lines(iZeile) = "STATLONITU= " & wert

            ElseIf lines(iZeile).StartsWith("STATELEVAT=") Then
                Dim wert = Replace(Format(hoehe, "   0.00000"), ",", ".", 1)
                lines(iZeile) = "STATELEVAT= " & wert
            ElseIf lines(iZeile).StartsWith("INITIALEPO=") Then
                lines(iZeile) = "INITIALEPO= " & datum.Substring(6, 4) & "   " & datum.Substring(3, 2) & "   " & datum.Substring(0, 2)
            End If

        Next
        System.IO.File.WriteAllLines(pathcommands, lines)

        objProc = New System.Diagnostics.Process()


        Try
            objProc.StartInfo.FileName = pfadEXE & "\et34-ana-v80-gnusim\x64_et34-ana-v80-gnusim.exe"
            objProc.StartInfo.UseShellExecute = False
            objProc.StartInfo.RedirectStandardInput = True
            objProc.StartInfo.RedirectStandardOutput = True
            objProc.StartInfo.RedirectStandardError = True
            objProc.StartInfo.CreateNoWindow = True
            objProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            objProc.StartInfo.WorkingDirectory = pfadEXE & "\et34-ana-v80-gnusim"

            Dim output As String = ""

            objProc.Start()
            ' Standard output is read line by line until it closes. When a line equals one of the
            ' two confirmation prompts exactly, leading spaces included, "yes" is written to
            ' standard input so the run can go on; WaitForExit follows once the stream has ended.
            Do While Not objProc.StandardOutput.EndOfStream

                output = objProc.StandardOutput.ReadLine()

                If output = "                Confirm with yes = continue or no = stop!" Or output = "       To leave the program confirm with yes :" Then
                    objProc.StandardInput.WriteLine("yes")
                End If


            Loop

            objProc.WaitForExit()


            objProc.Close()


        Catch ex As System.ComponentModel.Win32Exception
            colFehler.Add(ex.Message)
            Return 1
        End Try

        anzZeilen = 0
        zeitStd = uhrzeit.Substring(0, 2)
        zeitMin = uhrzeit.Substring(3, 2)
        zeitSec = uhrzeit.Substring(6, 2)
        zeileOben = ""
        zeileUnten = ""
        zeileWert1 = 0
        zeileWert2 = 0


        If Not pfadDatei = "" Then
            ' The prediction output sits next to the INI file under the same name with extension
            ' .prd, made by cutting off the last four characters ".INI".
            pathcommands = pathcommands.Substring(0, pathcommands.Length - 4) & ".prd"
        Else

            pathcommands = pfadEXE & "\et34-ana-v80-gnusim\projects\Auswertung\PRED\600\etm\Auswertung-PRED-600-etm.prd"
        End If

        Using objGezeiten As System.IO.StreamReader = System.IO.File.OpenText(pathcommands)
            Do
                anzZeilen = anzZeilen + 1
                strZeilen = objGezeiten.ReadLine
                If strZeilen Is Nothing Then Exit Do
                ' Here 25 header lines are skipped. When the hour or the minute field does not
                ' parse as a number, 0 is used in its place for the comparison; otherwise the
                ' selection matches GezeitenEXE.
                If anzZeilen <= 25 Then Continue Do
                If strZeilen.Length <= 24 Then Continue Do

                If Not Double.TryParse(strZeilen.Substring(9, 2), 0) And Double.TryParse(strZeilen.Substring(11, 2), 0) Then
                    If 0 > zeitStd Or (0 >= zeitStd And Double.Parse(strZeilen.Substring(11, 2)) >= zeitMin) Then
                        zeileUnten = strZeilen
                        Exit Do
                    Else
                        zeileOben = strZeilen

                    End If
                ElseIf Double.TryParse(strZeilen.Substring(9, 2), 0) And Not Double.TryParse(strZeilen.Substring(11, 2), 0) Then
                    If Double.Parse(strZeilen.Substring(9, 2)) > zeitStd Or (Double.Parse(strZeilen.Substring(9, 2)) >= zeitStd And 0 >= zeitMin) Then
                        zeileUnten = strZeilen
                        Exit Do
                    Else
                        zeileOben = strZeilen

                    End If
                ElseIf Not Double.TryParse(strZeilen.Substring(9, 2), 0) And Not Double.TryParse(strZeilen.Substring(11, 2), 0) Then
                    If 0 > zeitStd Or (0 >= zeitStd And 0 >= zeitMin) Then
                        zeileUnten = strZeilen
                        Exit Do
                    Else
                        zeileOben = strZeilen

                    End If
                Else
                    If Double.Parse(strZeilen.Substring(9, 2)) > zeitStd Or (Double.Parse(strZeilen.Substring(9, 2)) >= zeitStd And Double.Parse(strZeilen.Substring(11, 2)) >= zeitMin) Then
                        zeileUnten = strZeilen
                        Exit Do
                    Else
                        zeileOben = strZeilen

                    End If
                End If
            Loop While strZeilen IsNot Nothing

            objGezeiten.Close()

            ' Interpolation, sign change, gFaktor and the division by 10000 are the same as in
            ' GezeitenEXE.
            zeileWert1 = Val(zeileOben.Substring(15, 10))
            zeileWert2 = Val(zeileUnten.Substring(15, 10))

            Dim deltaTZeilen1 As Double = Val(CDbl(zeileUnten.Substring(9, 2)) + Val(CDbl(zeileUnten.Substring(11, 2)) / 60) - Val(CDbl(zeileOben.Substring(9, 2)) + Val(CDbl(zeileOben.Substring(11, 2)) / 60)))
            Dim deltaTuhrzeit As Double = zeitStd + zeitMin / 60 + zeitSec / 60 / 60 - Val(CDbl(zeileOben.Substring(9, 2)) + Val(zeileOben.Substring(11, 2)) / 60)

            korr = zeileWert1 + (zeileWert2 - zeileWert1) / deltaTZeilen1 * deltaTuhrzeit

            korr = -korr
            korr = korr * gFaktor
            korr = korr / 10000


        End Using

        Return 0

    End Function

End Class
