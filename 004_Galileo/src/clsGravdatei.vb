' Reads, checks and writes a text file of gravimeter survey data: a "[5]" header line, then trip
' ([F]), device ([G]), measurement ([M]) and reading ([A]) lines, each belonging to the nearest
' earlier line of the level above. TestDatei only collects error texts and builds nothing. Read
' fills colFah with trips holding nested collections of devices, measurements and readings, and
' Save writes that tree back in the same nesting order. Kommatext splits [M] lines for both
' TestDatei and Read. The [G] layout depends on the device-file option of the options form, so
' that option must be the same when saving and when reading.
Option Compare Binary
Option Explicit On
Option Infer Off
Option Strict Off

Public Class clsGravdatei
    Public dateiname As String
    ''' <summary>
    ''' Change flag that Init clears. Save and Read take a ByRef parameter of the same name that
    ''' hides this field, so they clear the caller's variable, not this one.
    ''' </summary>
    Public veraendert As Boolean
    Public format As String
    Public datum As String


    ''' <summary>
    ''' Trips in file order. Read adds them keyed by name, renaming on a clash. AddFah adds them
    ''' without a key. DelFah removes them by 1-based position.
    ''' </summary>
    Public colFah As New Collection
    ''' <summary>
    ''' Splits a line into felder from index 0 at commas outside double quotes and returns the index
    ''' of the last field stored, so 13 means 14 fields and -1 means none. A field is stored only
    ''' when a comma ends it, which is why callers append a comma to keep the last field. felder
    ''' must have room for every field; callers size it to the line length plus one.
    ''' </summary>
    Public Function Kommatext(zeile As String, ByRef felder As Array) As Integer
        Dim n, letztKomma, fn As Integer
        Dim f As String
        Dim inAnfuehrungszeichen As Boolean = False
        fn = -1
        ' The scan starts at index 1, so a quote or comma at index 0 is not seen; callers pass
        ' lines that begin with the tag. Example: '[M],5,"A,B",x,' gives '[M]', '5', 'A,B' and
        ' 'x', and returns 3.
        For n = 1 To zeile.Length - 1
            If zeile.Substring(n, 1) = Chr(34) Then inAnfuehrungszeichen = Not inAnfuehrungszeichen
            If zeile.Substring(n, 1) = "," AndAlso inAnfuehrungszeichen = False Then
                f = zeile.Substring(letztKomma, n - letztKomma)
                If f.Length > 1 Then
                    ' A field longer than one character that starts with a quote loses its first
                    ' and last character, the opening and closing quotes.
                    If f.Substring(0, 1) = Chr(34) Then f = f.Substring(1, f.Length - 2)
                End If
                fn = fn + 1
                felder(fn) = f
                letztKomma = n + 1
            End If
        Next
        Return fn
    End Function
    ''' <summary>
    ''' Checks a file without changing any state and adds one German message per problem to fehler.
    ''' A missing file or a wrong first line ends the check; every other problem is recorded and the
    ''' scan goes on. The numeric checks for [F] cover the fields that Read converts with CInt.
    ''' </summary>
    Public Sub TestDatei(datei As String, ByRef fehler As Collection)
        Dim l As String
        Dim zn As Integer
        Dim felder As Array
        If Not IO.File.Exists(datei) Then
            fehler.Add("Datei '" & datei & "' nicht gefunden")
            Exit Sub
        End If
        ' zn counts only lines of at least three characters, so line numbers in the messages leave
        ' out short and empty lines.
        zn = 0
        Using sr As IO.StreamReader = IO.File.OpenText(datei)
            Do
                l = sr.ReadLine
                If l IsNot Nothing Then
                    ' Lines too short for a tag are skipped like empty ones.
                    If l.Length >= 3 Then
                        zn = zn + 1
                        If zn = 1 Then
                            ' The first counted line must be exactly "[5]". This and the tag tests
                            ' compare case-sensitively under Option Compare Binary.
                            If l <> "[5]" Then
                                fehler.Add("Zeile: " & zn & ". Formatfehler. Es wird nur das Datenformat mit der Kennung [5] unterstützt")
                                Exit Sub
                            End If
                        End If

                        If l.Substring(0, 3) = "[F]" Then
                            felder = l.Split(CChar(","))
                            ' Expects exactly seven comma fields: tag, name, date, time reference,
                            ' time offset, observer and count, as Read assigns them; fields 3, 4
                            ' and 6 must be numeric.
                            If felder.Length <> 7 Then
                                fehler.Add("Zeile: " & zn & ". Formatfehler. Es werden 7 Elemente erwartet")
                             Else
                                If Not IsNumeric(felder(3)) Then fehler.Add("Zeile: " & zn & ", Feld: 3. Inhalt ist nicht nummerisch")
                                If Not IsNumeric(felder(4)) Then fehler.Add("Zeile: " & zn & ", Feld: 4. Inhalt ist nicht nummerisch")
                                If Not IsNumeric(felder(6)) Then fehler.Add("Zeile: " & zn & ", Feld: 6. Inhalt ist nicht nummerisch")
                            End If
                        End If

                        If l.Substring(0, 3) = "[G]" Then
                            felder = l.Split(CChar(","))
                            ' Only the four-field layout is accepted here, which is the one Read
                            ' expects when the device-file option is on.
                            If felder.Length <> 4 Then
                                fehler.Add("Zeile: " & zn & ". Formatfehler. Es werden 4 Elemente erwartet")
                            Else
                                If Not IsNumeric(felder(3)) Then fehler.Add("Zeile: " & zn & ", Feld: 3. Inhalt ist nicht nummerisch")
                            End If
                        End If

                        If l.Substring(0, 3) = "[M]" Then
                            ' Split outside quotes, so a comma in the quoted name stays in it.
                            felder = New String(l.Length) {}
                            ' 13 is the index of the last field, so 14 fields including the tag.
                            If Kommatext(l & ",", felder) <> 13 Then
                                fehler.Add("Zeile: " & zn & ". Formatfehler. Es werden 14 Elemente erwartet")
                            Else
                                ' An empty field 1 counts as 0 for the check; the change affects
                                ' only this local array, not the file.
                                If felder(1) = "" Then felder(1) = "0"
                                If Not IsNumeric(felder(1)) Then fehler.Add("Zeile: " & zn & ", Feld: 1. Inhalt ist nicht nummerisch")
                                If Not IsNumeric(felder(3)) Then fehler.Add("Zeile: " & zn & ", Feld: 3. Inhalt ist nicht nummerisch")
                                If Not IsNumeric(felder(8)) Then fehler.Add("Zeile: " & zn & ", Feld: 8. Inhalt ist nicht nummerisch")
                                If Not IsNumeric(felder(9)) Then fehler.Add("Zeile: " & zn & ", Feld: 9. Inhalt ist nicht nummerisch")
                                If Not IsNumeric(felder(12)) Then fehler.Add("Zeile: " & zn & ", Feld: 12. Inhalt ist nicht nummerisch")
                                If Not IsNumeric(felder(13)) Then fehler.Add("Zeile: " & zn & ", Feld: 13. Inhalt ist nicht nummerisch")
                            End If
                        End If

                        If l.Substring(0, 3) = "[A]" Then
                            felder = l.Split(CChar(","))
                            ' Five or more fields pass. The time in field 1 is checked by position
                            ' as HH:MM with optional :SS, so field 1 needs at least five
                            ' characters. Example: '10:15:30' gives hour '10', minute '15' and
                            ' second '30'.
                            If felder.Length < 5 Then
                                fehler.Add("Zeile: " & zn & ". Formatfehler. Es werden 5 Elemente erwartet")
                            Else
                                If Not IsNumeric(felder(1).ToString.Substring(0, 2)) Then fehler.Add("Zeile: " & zn & ", Feld: 1. Inhalt (Stunde) ist nicht nummerisch")
                                If Not IsNumeric(felder(1).ToString.Substring(3, 2)) Then fehler.Add("Zeile: " & zn & ", Feld: 1. Inhalt (Minute) ist nicht nummerisch")
                                If felder(1).ToString.Length > 5 Then
                                    If Not IsNumeric(felder(1).ToString.Substring(6, 2)) Then fehler.Add("Zeile: " & zn & ", Feld: 1. Inhalt (Sekunde) ist nicht nummerisch")
                                End If

                                If Not IsNumeric(felder(2)) Then fehler.Add("Zeile: " & zn & ", Feld: 2. Inhalt ist nicht nummerisch")
                                If Not IsNumeric(felder(3)) Then fehler.Add("Zeile: " & zn & ", Feld: 3. Inhalt ist nicht nummerisch")
                                If Not IsNumeric(felder(4)) Then fehler.Add("Zeile: " & zn & ", Feld: 4. Inhalt ist nicht nummerisch")
                            End If
                        End If
                    End If
                End If
            Loop Until l Is Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Overwrites datei with the whole colFah tree, one line per trip, device, measurement and
    ''' reading. Each child is written right after its parent, so Read can attach every line to the
    ''' line above it. The ByRef veraendert is set to False before writing.
    ''' </summary>
    Public Sub Save(datei As String, ByRef veraendert As Boolean, ByRef fehler As Collection)
        Dim str As String
        Dim fah As clsGravFahrt
        Dim Geraet As clsGravGerät
        Dim mess As clsGravMessung
        Dim abl As ClsGravAblesung
        veraendert = False
        Using datenfeld As New IO.StreamWriter(datei)
            datenfeld.WriteLine("[5]")
            For Each fah In Me.colFah
                str = "[F]," & fah.bezeichnung
                str = str & "," & fah.datum
                str = str & "," & fah.zeitbezug
                str = str & "," & fah.zeitoffset
                str = str & "," & fah.beobachter
                str = str & "," & fah.gAnzahl
                datenfeld.WriteLine(str)
                For Each Geraet In fah.colGeräte
                    ' With the device-file option on, the device line has four fields; without it,
                    ' it has six.
                    str = "[G]," & Geraet.typ
                    str = str & "," & Geraet.bezeichnung
                    str = str & "," & Geraet.polynom
                    ' Without the device file Read expects scale and height reference as well.
                    If Not FrmOptionen.optMitGeraetedatei.Checked Then str = str & "," & Geraet.gravimetermassstab & "," & Geraet.hoehenbezug
                    datenfeld.WriteLine(str)
                    For Each mess In Geraet.colMessungen
                        str = "[M]," & mess.indexN
                        ' The name is quoted; Read and TestDatei split outside quotes, so a
                        ' comma inside a name stays in the name.
                        str = str & ",""" & mess.bezeichnung & """"
                        str = str & "," & mess.status
                        str = str & "," & mess.indexP
                        str = str & "," & mess.bemerkung
                        str = str & "," & mess.gravtemperatur
                        str = str & "," & mess.lufttemperatur
                        str = str & "," & mess.luftdruck
                        str = str & "," & mess.hoehe
                        str = str & "," & mess.spannung
                        str = str & "," & mess.verkehr
                        str = str & "," & mess.mf
                        str = str & "," & mess.zaehlwerk
                        datenfeld.WriteLine(str)
                        For Each abl In mess.colAblesungen
                            ' Only readings whose measurement name equals this measurement's name
                            ' are written. Read sets indexM from that name, so loaded readings
                            ' pass unless the name is changed later.
                            If abl.indexM = mess.bezeichnung Then
                                str = "[A]," & abl.UhrzeitHMS
                                ' Each reading keeps its own counter, and every [A] line gets six
                                ' fields.
                                str = str & "," & abl.Zaehlwerk
                                str = str & "," & abl.Zaehlscheibe
                                str = str & "," & abl.Feedback
                                str = str & "," & abl.Aktiv
                                datenfeld.WriteLine(str)
                            End If
                        Next
                    Next
                Next
            Next
            datenfeld.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Adds the trips in datei to colFah without clearing it first, so earlier trips stay and
    ''' clashing names are renamed. fah, Geraet and mess hold the latest trip, device and
    ''' measurement, and each child line is attached to them, so a child must follow its parent in
    ''' the file. A line with a wrong field count goes to fehler and is skipped. The CInt fields of
    ''' [F] are not checked for numbers here; TestDatei checks them.
    ''' </summary>
    Public Sub Read(datei As String, modus As Integer, ByRef veraendert As Boolean, ByRef fehler As Collection)
        Dim zn As Integer
        ' Starting objects, so the parent references are set before the first [F], [G] or [M] line
        ' replaces them.
        Dim fah As New clsGravFahrt
        Dim Geraet As New clsGravGerät
        Dim mess As New clsGravMessung
        Dim abl As New ClsGravAblesung
        Dim l As String
        Dim felder As Array
        If Not IO.File.Exists(datei) Then
            fehler.Add("Datei '" & datei & "' nicht gefunden")
            Exit Sub
        End If
        veraendert = False
        zn = 0

        Using sr As IO.StreamReader = IO.File.OpenText(datei)
            Do
                l = sr.ReadLine
                If l IsNot Nothing Then
                    ' Lines too short for a tag are skipped like empty ones.
                    If l.Length >= 3 Then
                        zn = zn + 1
                        If zn = 1 Then
                            If l <> "[5]" Then
                                fehler.Add("Zeile: " & zn & ". Formatfehler. Es wird nur das Datenformat mit der Kennung [5] unterstützt")
                                Exit Sub
                            End If
                        End If
                        If l.Substring(0, 3) = "[F]" Then
                            felder = l.Split(CChar(","))
                            If felder.Length <> 7 Then
                                fehler.Add("Zeile: " & zn & ". Formatfehler. Es werden 7 Elemente erwartet")
                            Else
                                fah = New clsGravFahrt
                                fah.bezeichnung = CStr(felder(1))
                                ' Appends "(1)", "(2)" and so on while the name is already a key
                                ' (keys ignore case), because Add with a key that is already present
                                ' throws. Example: with "A" and "A(1)" loaded, a third "A" becomes
                                ' "A(2)".
                                Dim n As Integer = 1
                                Do While colFah.Contains(fah.bezeichnung)
                                    fah.bezeichnung = CStr(felder(1)) & "(" & n.ToString & ")"
                                    n = n + 1
                                Loop
                                fah.datum = CStr(felder(2))
                                fah.zeitbezug = CInt(felder(3))
                                fah.zeitoffset = CInt(felder(4))
                                fah.beobachter = CStr(felder(5))
                                fah.gAnzahl = CInt(felder(6))
                                fah.colGeräte = New Collection
                                colFah.Add(fah, fah.bezeichnung)
                            End If
                        End If
                        If l.Substring(0, 3) = "[G]" Then
                            felder = l.Split(CChar(","))
                            ' The layout is chosen by the option at read time. With a device file,
                            ' the line holds type, name and polynomial; without one, scale and
                            ' height reference follow.
                            If FrmOptionen.optMitGeraetedatei.Checked Then
                                If felder.Length <> 4 Then
                                    fehler.Add("Zeile: " & zn & ". Formatfehler. Es werden 4 Elemente erwartet")
                                Else
                                    Geraet = New clsGravGerät
                                    Geraet.indexF = fah.bezeichnung
                                    Geraet.typ = CStr(felder(1))
                                    Geraet.bezeichnung = CStr(felder(2))
                                    Geraet.polynom = CStr(felder(3))
                                    Geraet.colMessungen = New Collection
                                    ' Keyed by device name, so a second device with the same name
                                    ' in one trip makes Add throw. The device keeps its trip's
                                    ' name in indexF.
                                    fah.colGeräte.Add(Geraet, Geraet.bezeichnung)
                                End If
                            Else
                                If felder.Length <> 6 Then
                                    fehler.Add("Zeile: " & zn & ". Formatfehler. Es werden 6 Elemente erwartet")
                                Else
                                    Geraet = New clsGravGerät
                                    Geraet.indexF = fah.bezeichnung
                                    Geraet.typ = CStr(felder(1))
                                    Geraet.bezeichnung = CStr(felder(2))
                                    Geraet.polynom = CStr(felder(3))
                                    Geraet.gravimetermassstab = CStr(felder(4))
                                    Geraet.hoehenbezug = CStr(felder(5))
                                    Geraet.colMessungen = New Collection
                                    fah.colGeräte.Add(Geraet, Geraet.bezeichnung)
                                End If
                            End If
                        End If
                        If l.Substring(0, 3) = "[M]" Then
                            ' Split outside quotes, so a comma in the quoted name stays in it.
                            felder = New String(l.Length) {}
                            If Kommatext(l & ",", felder) <> 13 Then
                                fehler.Add("Zeile: " & zn & ". Formatfehler. Es werden 14 Elemente erwartet")
                            Else
                                mess = New clsGravMessung
                                mess.indexF = fah.bezeichnung
                                mess.indexG = Geraet.bezeichnung
                                ' neue Struktur
                                mess.indexN = CStr(felder(1))
                                ' Kommatext has already removed the outer quotes. Any quote left
                                ' in the name becomes a space, and the ends are trimmed.
                                mess.bezeichnung = felder(2).ToString.Replace(""""c, " "c).Trim
                                mess.status = CStr(felder(3))
                                mess.indexP = CStr(felder(4))
                                mess.bemerkung = CStr(felder(5))
                                mess.gravtemperatur = CStr(felder(6))
                                mess.lufttemperatur = CStr(felder(7))
                                mess.luftdruck = CStr(felder(8))
                                mess.hoehe = CStr(felder(9))
                                mess.spannung = CStr(felder(10))
                                mess.verkehr = CStr(felder(11))
                                mess.mf = CStr(felder(12))
                                mess.zaehlwerk = CStr(felder(13))

                                mess.colAblesungen = New Collection
                                ' Measurements are added without a key, so names may repeat within
                                ' a device.
                                Geraet.colMessungen.Add(mess)
                            End If
                        End If
                        If l.Substring(0, 3) = "[A]" Then
                            felder = l.Split(CChar(","))
                            ' Three reading layouts are accepted: four fields with counter and
                            ' dial joined by a dot in field 2, five fields in either of two
                            ' orders, and six fields as Save writes them.
                            If felder.Length <> 5 And felder.Length <> 4 And felder.Length <> 6 Then
                                fehler.Add("Zeile: " & zn & ". Formatfehler. Es werden 4,5 oder 6 Elemente erwartet")
                            Else
                                If felder.Length = 4 Then
                                    abl = New ClsGravAblesung
                                    ' The key is the count before adding, so the readings of one
                                    ' measurement get "0", "1", "2" and so on, and never clash.
                                    abl.bezeichnung = CStr(mess.colAblesungen.Count)
                                    abl.indexM = mess.bezeichnung
                                    abl.indexG = Geraet.bezeichnung
                                    abl.indexF = fah.bezeichnung
                                    abl.indexP = mess.indexP
                                    abl.UhrzeitHMS = CStr(felder(1))
                                    ' Field 2 like '1234.567' gives counter '1234' and dial '567';
                                    ' without a dot both stay unset. The reading counts as active
                                    ' ("1").
                                    If felder(2).ToString.Contains(".") Then
                                        abl.Zaehlwerk = felder(2).ToString.Split(CChar("."))(0)
                                        abl.Zaehlscheibe = felder(2).ToString.Split(CChar("."))(1)
                                    End If

                                    abl.Feedback = CStr(felder(3))
                                    abl.Aktiv = "1"
                                    mess.colAblesungen.Add(abl, abl.bezeichnung)
                                ElseIf felder.Length = 5 Then
                                    ' Zwei umgekehrte Strukturen möglich
                                    ' früher aktiv und zaehlwerk undverwendet,jetzt das Zaehlwerk verwendet und Aktiv nicht mehr
                                    If felder(2).ToString.Contains(".") Then
                                        ' A dot in field 2 marks the older order: joined counter
                                        ' and dial, then feedback and the active flag. Example:
                                        ' '[A],10:15:30,1234.567,0.12,0' gives counter 1234, dial
                                        ' 567, feedback 0.12 and active 0.
                                        abl = New ClsGravAblesung
                                        abl.bezeichnung = CStr(mess.colAblesungen.Count)
                                        abl.indexM = mess.bezeichnung
                                        abl.indexG = Geraet.bezeichnung
                                        abl.indexF = fah.bezeichnung
                                        abl.indexP = mess.indexP
                                        abl.UhrzeitHMS = CStr(felder(1))
                                        If felder(2).ToString.Contains(".") Then
                                            abl.Zaehlwerk = felder(2).ToString.Split(CChar("."))(0)
                                            abl.Zaehlscheibe = felder(2).ToString.Split(CChar("."))(1)
                                        End If
                                        abl.Feedback = CStr(felder(3))
                                        abl.Aktiv = CStr(felder(4))
                                        mess.colAblesungen.Add(abl, abl.bezeichnung)
                                    Else
                                        ' Without a dot the fields are counter, dial and feedback,
                                        ' and the reading counts as active. Example:
                                        ' '[A],10:15:30,1234,567,0.12' gives counter 1234, dial
                                        ' 567, feedback 0.12 and active "1".
                                        abl = New ClsGravAblesung
                                        abl.bezeichnung = CStr(mess.colAblesungen.Count)
                                        abl.indexM = mess.bezeichnung
                                        abl.indexG = Geraet.bezeichnung
                                        abl.indexF = fah.bezeichnung
                                        abl.indexP = mess.indexP
                                        abl.UhrzeitHMS = CStr(felder(1))
                                        abl.Zaehlwerk = CStr(felder(2))
                                        abl.Zaehlscheibe = CStr(felder(3))
                                        abl.Feedback = CStr(felder(4))
                                        abl.Aktiv = "1"
                                        mess.colAblesungen.Add(abl, abl.bezeichnung)
                                    End If
                                ElseIf felder.Length = 6 Then
                                    ' The layout Save writes: time, counter, dial, feedback and
                                    ' active flag.
                                    abl = New ClsGravAblesung
                                    abl.bezeichnung = CStr(mess.colAblesungen.Count)
                                    abl.indexM = mess.bezeichnung
                                    abl.indexG = Geraet.bezeichnung
                                    abl.indexF = fah.bezeichnung
                                    abl.indexP = mess.indexP
                                    abl.UhrzeitHMS = CStr(felder(1))
                                    abl.Zaehlwerk = CStr(felder(2))
                                    abl.Zaehlscheibe = CStr(felder(3))
                                    abl.Feedback = CStr(felder(4))
                                    abl.Aktiv = CStr(felder(5))
                                    mess.colAblesungen.Add(abl, abl.bezeichnung)
                                End If
                            End If
                        End If
                    End If
                End If
            Loop Until l Is Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Only clears the change flag; colFah and the other fields keep their values.
    ''' </summary>
    Public Sub Init(n As Integer)
        veraendert = False
    End Sub

    ''' <summary>
    ''' The trip is added without a key, so the Contains check in Read does not find its name, and
    ''' DelFah can reach it only by position.
    ''' </summary>
    Public Sub AddFah(na As String, da As String)
        Dim f As New clsGravFahrt
        f.Init(na, da)
        colFah.Add(f)
    End Sub
    Public Sub DelFah(n As Integer)
        ' Positions are 1-based. A position outside 1 to Count is ignored instead of throwing.
        If colFah.Count >= n And n > 0 Then
            colFah.Remove(n)
        End If
    End Sub

    Public Sub DelAllFah()
        ' Removes every trip; the change flag is left as it is.
        colFah.Clear()
    End Sub

End Class
