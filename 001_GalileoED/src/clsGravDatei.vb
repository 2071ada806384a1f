' Reads, checks and writes a line-oriented text format for gravity survey data that starts with
' the tag [5], and keeps its content as a tree in colFah. In the tree, trips ([F]) own devices
' ([G]), devices own measurements ([M]), and measurements own readings ([A]). TestDatei only
' checks a file and collects messages. Read applies the same rules while building the tree,
' attaching each record to the most recent parent line above it. Save writes the tree back in the
' same layout, and Kommatext is the shared splitter for [M] lines. Format errors become strings
' added to the caller's fehler collection rather than being raised.
Imports System.IO
Public Class clsGravdatei
    Public dateiname As String 'Name der externen Datei (Objekt kann auch nur im 'Off-Line' Modus verwendet werden
    Public veraendert As Boolean
    Public format As String
    Public datum As String
    ''' <summary>
    ''' Root of the tree: Read and AddFah append to it and Save walks it. Read does not clear it
    ''' first, so reading two files without DelAllFah in between puts the trips of both into one
    ''' collection.
    ''' </summary>
    Public colFah As New Collection 'Fahrten, Geräte,Punkte, Messungen und Ablesungen

    ''' <summary>
    ''' Splits zeile at commas outside double quotes and writes the pieces into felder from index 0.
    ''' Text after the last comma is never stored, which is why callers append a comma. felder must
    ''' already have enough slots; callers size it to zeile.Length + 1, more than the possible
    ''' number of fields.
    ''' </summary>
    Function Kommatext(ByVal zeile As String, ByRef felder As Array) As Integer
        Dim i As Integer
        Dim start As Integer
        Dim inAnf As Boolean = False 'mehrere Felder in Anführungszeichen können Komma enthalten wie z.B. Bemerkungsfeld
        Dim felderAnzahl As Integer = -1
        Dim feldInhalt As String
        With zeile
            ' The scan starts at index 1, so the first character is never tested as a quote or
            ' comma; on tagged lines it is the "[" of the tag.
            For i = 1 To zeile.Length - 1
                If zeile.Substring(i, 1) = ChrW(34) Then inAnf = Not (inAnf) 'Anführungszeichen ?
                If zeile.Substring(i, 1) = "," AndAlso inAnf = False Then
                    ' A field that starts with a quote and has at least two characters loses its
                    ' first and last character. For example, `"A,B"` becomes A,B, and a
                    ' one-character field is kept as it is.
                    feldInhalt = zeile.Substring(start, i - start)
                    If feldInhalt.Length > 1 Then
                        If feldInhalt.Substring(0, 1) = ChrW(34) Then  'Anführungszeichen in der ersten Stelle, 
                            feldInhalt = feldInhalt.Substring(1, feldInhalt.Length - 2) 'dann entfernen 
                        End If
                    End If
                    ' felderAnzahl counts from -1, so the result is the index of the last stored
                    ' field: `[M],1,"A,B",0,` stores [M], 1, A,B and 0 and returns 3. A line with
                    ' no comma after index 0 returns -1.
                    felderAnzahl += 1
                    felder(felderAnzahl) = feldInhalt
                    start = i + 1
                End If
            Next
        End With
        Kommatext = felderAnzahl
    End Function
    ''' <summary>
    ''' Checks a file against the same rules Read applies, without building objects, and adds one
    ''' message per problem to fehler. A wrong first line stops the check at once, while later
    ''' problems are collected and the scan goes on.
    ''' </summary>
    Sub TestDatei(ByVal datei As String, ByRef fehler As Collection)
        Dim zeile As String
        Dim count As Integer
        Dim felder As Array
        If IO.File.Exists(datei) = False Then
            fehler.Add("Datei '" & datei & "' nicht gefunden")
            Exit Sub
        End If
        count = 0
        Using reader As StreamReader = IO.File.OpenText(datei)
            ' Continue Do jumps to the Loop Until test, so when ReadLine returns Nothing at the
            ' end of the file the loop ends there rather than starting again.
            Do
                zeile = reader.ReadLine
                If zeile Is Nothing OrElse zeile Is "" Then
                    Continue Do
                End If
                ' Only lines that pass the skip test above are counted, so the line numbers in
                ' messages count those lines and not skipped ones.
                count += 1
                ' The first counted line must be exactly [5]; any other header ends the check with
                ' a single message.
                If count = 1 Then
                    If zeile <> "[5]" Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es wird nur das Datenformat mit der Kennung [5] unterstützt")
                        Exit Sub
                    End If
                End If
                ' A line too short for a tag is reported like Read does.
                If zeile.Length < 3 Then
                    fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden mindestens 3 Zeichen erwartet")
                    Continue Do
                End If
                If zeile.Substring(0, 3) = "[F]" Then
                    ' Split gives the tag as element 0, so seven elements mean six values. Fields
                    ' 3, 4 and 6 are the ones Read stores as zeitbezug, zeitoffset and gAnzahl.
                    felder = zeile.Split(","c)
                    If felder.Length <> 7 Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden 7 Elemente erwartet")
                    Else
                        If IsNumeric(felder(3)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 3. Inhalt ist nicht nummerisch")
                        End If
                        If IsNumeric(felder(4)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 4. Inhalt ist nicht nummerisch")
                        End If
                        If IsNumeric(felder(6)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 6. Inhalt ist nicht nummerisch")
                        End If
                    End If
                End If
                'Gerät
                If zeile.Substring(0, 3) = "[G]" Then
                    felder = zeile.Split(","c)
                    If felder.Length <> 4 Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden 4 Elemente erwartet")
                    Else
                        ' Field 3 is what Read stores as polynom.
                        If IsNumeric(felder(3)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 3. Inhalt ist nicht nummerisch")
                        End If
                    End If
                End If
                'Messung
                If zeile.Substring(0, 3) = "[M]" Then
                    ' Split outside quotes as in Read, so a comma in the quoted name or remark stays
                    ' in it.
                    felder = New String(zeile.Length) {}
                    ' Kommatext returns the last index, so 13 means the 14 elements of a
                    ' measurement line, tag included.
                    If Kommatext(zeile & ",", felder) <> 13 Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden 14 Elemente erwartet")
                    Else
                        ' Replacing an empty field with "0" changes only this local array, so an
                        ' empty field passes the numeric test; Read later stores the field as it
                        ' stands in the file.
                        If felder(1) = "" Then felder(1) = "0" 'Index P kann leer sein, dann wird 0 angenommen
                        If IsNumeric(felder(1)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 1. Inhalt ist nicht nummerisch")
                        End If
                        If IsNumeric(felder(3)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 3. Inhalt ist nicht nummerisch")
                        End If
                        If felder(8) = "" Then felder(8) = "0" 'Luftdruck kann fehlen (Import ohne Druckangabe), Read nimmt dann 0 an
                        If IsNumeric(felder(8)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 8. Inhalt ist nicht nummerisch")
                        End If
                        If IsNumeric(felder(9)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 9. Inhalt ist nicht nummerisch")
                        End If
                        If IsNumeric(felder(12)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 12. Inhalt ist nicht nummerisch")
                        End If
                        If IsNumeric(felder(13)) = False Then
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 13. Inhalt ist nicht nummerisch")
                        End If
                    End If
                End If
                'Ablesung
                If zeile.Substring(0, 3) = "[A]" Then
                    felder = zeile.Split(","c)
                    ' The same element counts as in Read: 5 or 6, or 4 in the dotted form; a time
                    ' of other than 5 or 8 characters is reported as Read does.
                    If felder.Length < 4 OrElse felder.Length > 6 OrElse (felder.Length = 4 AndAlso Not felder(2).ToString.Contains(".")) Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden 5 oder 6 Elemente erwartet")
                    ElseIf felder(1).ToString.Length <> 5 And felder(1).ToString.Length <> 8 Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Messzeitpunkt " & felder(1) & " falsch")
                    Else
                        'Feld 1. Sekunden optional
                        If IsNumeric(felder(1).ToString.Substring(0, 2)) = False Then 'Stunden
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 1. Inhalt (Stunde) ist nicht nummerisch")
                        End If
                        If IsNumeric(felder(1).ToString.Substring(3, 2)) = False Then 'Minuten
                            fehler.Add("Zeile: " & CStr(count) & ", Feld: 1. Inhalt (Minute) ist nicht nummerisch")
                        End If
                        If felder(1).ToString.Length > 5 Then
                            If IsNumeric(felder(1).ToString.Substring(6, 2)) = False Then 'Sekunden
                                fehler.Add("Zeile: " & CStr(count) & ", Feld: 1. Inhalt (Sekunde) ist nicht nummerisch")
                            End If
                        End If
                        ' In the dotted form, "5.0" holds counter and dial in one field, split
                        ' into "5" and "0". Feedback then sits in field 3 instead of field 4.
                        If felder(2).ToString.Contains(".") Then 'Zählwerksstelle mit z.B. 5.0
                            If IsNumeric(felder(2).ToString.Split("."c)(0)) = False Then
                                fehler.Add("Zeile: " & CStr(count) & ", Feld: 2. Inhalt ist nicht nummerisch")
                            End If
                            If IsNumeric(felder(2).ToString.Split("."c)(1)) = False Then
                                fehler.Add("Zeile: " & CStr(count) & ", Feld: 3. Inhalt ist nicht nummerisch")
                            End If
                            If IsNumeric(felder(3)) = False Then
                                fehler.Add("Zeile: " & CStr(count) & ", Feld: 4. Inhalt ist nicht nummerisch")
                            End If
                        Else
                            If IsNumeric(felder(2)) = False Then
                                fehler.Add("Zeile: " & CStr(count) & ", Feld: 2. Inhalt ist nicht nummerisch")
                            End If
                            If IsNumeric(felder(3)) = False Then
                                fehler.Add("Zeile: " & CStr(count) & ", Feld: 3. Inhalt ist nicht nummerisch")
                            End If
                            If IsNumeric(felder(4)) = False Then
                                fehler.Add("Zeile: " & CStr(count) & ", Feld: 4. Inhalt ist nicht nummerisch")
                            End If
                        End If
                    End If
                End If
            Loop Until zeile Is Nothing
        End Using
    End Sub
    ''' <summary>
    ''' Rewrites datei completely from colFah in the order trip, its devices, their measurements,
    ''' their readings, which is the nesting Read expects when it attaches each line to the last
    ''' parent above it.
    ''' </summary>
    Public Sub Save(ByVal datei As String, ByRef veraendert As Boolean, ByRef fehler As Collection)

        Dim oFrt As clsGravFahrt
        Dim oGrt As clsGravGerät
        Dim oMsg As clsGravMessung
        Dim oAbl As ClsGravAblesung
        Dim sMsg As String
        ' The ByRef parameter veraendert hides the field of the same name, so the caller's
        ' variable is reset here and the field is left unchanged.
        veraendert = False
        Using writer As StreamWriter = New StreamWriter(datei)
            ' Read and TestDatei reject any file whose first line is not [5], so this header has
            ' to come first.
            writer.WriteLine("[5]")
            'Fahrten
            For Each oFrt In colFah
                ' Six values after the tag give the seven elements that Read requires for [F].
                sMsg = "[F]," & oFrt.bezeichnung
                sMsg &= "," & oFrt.datum
                sMsg &= "," & oFrt.zeitbezug
                sMsg &= "," & oFrt.zeitoffset
                sMsg &= "," & oFrt.beobachter
                sMsg &= "," & oFrt.gAnzahl
                writer.WriteLine(sMsg)
                'Geräte
                For Each oGrt In oFrt.colGeräte
                    sMsg = "[G]," & oGrt.typ
                    sMsg &= "," & oGrt.bezeichnung
                    sMsg &= "," & oGrt.polynom
                    writer.WriteLine(sMsg)
                    'Messung
                    For Each oMsg In oGrt.colMessungen
                        ' Thirteen values after the tag give 14 elements, which Kommatext in Read
                        ' reports as 13.
                        sMsg = "[M]," & oMsg.indexN
                        ' The name is quoted, and a remark with a comma too, so Kommatext can keep
                        ' commas inside them.
                        sMsg &= ",""" & oMsg.bezeichnung & """"
                        sMsg &= "," & oMsg.status
                        sMsg &= "," & oMsg.indexP
                        ' InStr returns 0 when there is no comma, so a remark without a comma is
                        ' written unquoted. Kommatext strips the quotes again when reading.
                        If InStr(oMsg.bemerkung, ",") > 0 Then sMsg &= ",""" & oMsg.bemerkung & """" Else sMsg &= "," & oMsg.bemerkung
                        sMsg &= "," & oMsg.gravtemperatur
                        sMsg &= "," & oMsg.lufttemperatur
                        sMsg &= "," & oMsg.luftdruck
                        sMsg &= "," & oMsg.hoehe
                        sMsg &= "," & oMsg.spannung
                        sMsg &= "," & oMsg.verkehr
                        sMsg &= "," & oMsg.mf
                        sMsg &= "," & oMsg.zaehlwerk
                        writer.WriteLine(sMsg)
                        'Ablesungen
                        For Each oAbl In oMsg.colAblesungen
                            ' Only readings whose indexM equals the measurement's name are
                            ' written. Read sets indexM from that name, so every reading it loaded
                            ' is written back.
                            If oAbl.indexM = oMsg.bezeichnung Then
                                sMsg = "[A]," & oAbl.UhrzeitHMS
                                ' Every reading is written with the measurement's zaehlwerk, not
                                ' its own, always in the undotted form; the aktiv switch follows
                                ' as sixth element when the line read had one.
                                sMsg &= "," & oMsg.zaehlwerk
                                sMsg &= "," & oAbl.Zaehlscheibe
                                sMsg &= "," & oAbl.Feedback
                                If oAbl.Aktiv <> "" Then sMsg &= "," & oAbl.Aktiv
                                writer.WriteLine(sMsg)
                            End If
                        Next
                    Next
                Next
            Next
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Builds the tree in colFah from datei, applying the same format rules as TestDatei. A bad
    ''' line is reported and skipped, and the records after it are still read.
    ''' </summary>
    Public Sub Read(ByVal datei As String, ByVal modus As Integer, ByRef veraendert As Boolean, ByRef fehler As Collection)
        Dim c As Integer
        Dim colRef As Collection
        ' These first objects are never added to the tree. They are replaced when the first [F],
        ' [G] or [M] line is stored, so a child line placed before any parent line attaches to one
        ' of these detached objects.
        Dim oFrt As New clsGravFahrt
        Dim oGrt As New clsGravGerät
        Dim oMsg As New clsGravMessung
        Dim oAbl As New ClsGravAblesung
        Dim felder As Array 'Inhalt der Textdatei
        Dim zeile As String 'Gelesene Zeile der Textdatei
        Dim count As Integer 'Aktuelle Zeilennummer
        Dim M As Integer 'Aktuelle Messungsnummer

        If IO.File.Exists(datei) = False Then
            fehler.Add("Datei '" & datei & "' nicht gefunden")
            Exit Sub
        End If
        ' As in Save, the parameter hides the field, so only the caller's variable is reset.
        veraendert = False
        count = 0
        Using reader As StreamReader = IO.File.OpenText(datei)
            Do
                zeile = reader.ReadLine
                If zeile Is Nothing OrElse zeile Is "" Then
                    Continue Do
                End If
                count += 1
                If count = 1 Then
                    If zeile <> "[5]" Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es wird nur das Datenformat mit der Kennung [5] unterstützt")
                        Exit Sub
                    End If
                End If
                ' A line too short for a tag is reported and skipped.
                If zeile.Length < 3 Then
                    fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden mindestens 3 Zeichen erwartet")
                    Continue Do
                End If
                If zeile.Substring(0, 3) = "[F]" Then
                    felder = zeile.Split(","c)
                    If felder.Length <> 7 Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden 7 Elemente erwartet")
                    Else
                        ' A new trip becomes the parent for every [G] line that follows, until the
                        ' next [F] line.
                        oFrt = New clsGravFahrt
                        oFrt.bezeichnung = felder(1)
                        oFrt.datum = felder(2)
                        oFrt.zeitbezug = felder(3)
                        oFrt.zeitoffset = felder(4)
                        oFrt.beobachter = felder(5)
                        oFrt.gAnzahl = felder(6)
                        oFrt.colGeräte = New Collection
                        colFah.Add(oFrt)
                    End If
                End If
                'Gerät
                If zeile.Substring(0, 3) = "[G]" Then
                    felder = zeile.Split(","c)
                    If felder.Length <> 4 Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden 4 Elemente erwartet")
                    Else
                        oGrt = New clsGravGerät
                        ' Each child records its parent names as indexF, indexG and indexM, copied
                        ' from the current objects at the moment the line is read.
                        oGrt.indexF = oFrt.bezeichnung
                        oGrt.typ = felder(1)
                        oGrt.bezeichnung = felder(2)
                        oGrt.polynom = felder(3)
                        oGrt.colMessungen = New Collection
                        oFrt.colGeräte.Add(oGrt)
                    End If
                End If
                'Messung
                If zeile.Substring(0, 3) = "[M]" Then
                    ' Kommatext splits outside quotes only, so a comma inside the quoted name or
                    ' remark written by Save stays in its field; the comma appended makes it store
                    ' the last field too.
                    felder = New String(zeile.Length) {}
                    If Kommatext(zeile & ",", felder) <> 13 Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden 14 Elemente erwartet")
                    Else
                        oMsg = New clsGravMessung
                        oMsg.indexF = oFrt.bezeichnung
                        oMsg.indexG = oGrt.bezeichnung
                        oMsg.indexN = felder(1)
                        ' Kommatext has already removed the surrounding quotes; any quotes still
                        ' left are turned into spaces and the result is trimmed. Save matches
                        ' readings against this cleaned name.
                        oMsg.bezeichnung = felder(2).ToString.Replace(ChrW(34), " "c).Trim
                        oMsg.status = felder(3)
                        oMsg.indexP = felder(4)
                        oMsg.bemerkung = felder(5)
                        oMsg.gravtemperatur = felder(6)
                        oMsg.lufttemperatur = felder(7)
                        oMsg.luftdruck = felder(8)
                        oMsg.hoehe = felder(9)
                        oMsg.spannung = felder(10)
                        oMsg.verkehr = felder(11)
                        oMsg.mf = felder(12)
                        oMsg.zaehlwerk = felder(13)
                        oMsg.colAblesungen = New Collection
                        oGrt.colMessungen.Add(oMsg)
                    End If
                End If
                'Ablesung
                If zeile.Substring(0, 3) = "[A]" Then
                    felder = zeile.Split(","c)
                    ' 5 or 6 elements, or 4 in the dotted form "[A],08:15:30,5.0,12".
                    If felder.Length < 4 OrElse felder.Length > 6 OrElse (felder.Length = 4 AndAlso Not felder(2).ToString.Contains(".")) Then
                        fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Es werden 5 oder 6 Elemente erwartet")
                    Else
                        oAbl = New ClsGravAblesung
                        'Sekunden sind optional. Spez. Konstruktion wegen 7 Element im Array.
                        oAbl.bezeichnung = CStr(oMsg.colAblesungen.Count)
                        oAbl.indexM = oMsg.bezeichnung
                        oAbl.indexG = oGrt.bezeichnung
                        oAbl.indexF = oFrt.bezeichnung
                        oAbl.indexP = oMsg.indexP
                        ' A time of wrong length is reported but the reading is still stored with
                        ' that time. This differs from TestDatei, which skips the remaining checks
                        ' for the line.
                        If felder(1).Length <> 5 And felder(1).Length <> 8 Then
                            fehler.Add("Zeile: " & CStr(count) & ". Formatfehler. Messzeitpunkt " & felder(1) & " falsch")
                        End If
                        oAbl.UhrzeitHMS = felder(1)
                        ' In the dotted form, "[A],08:15:30,5.0,12" gives Zaehlwerk 5,
                        ' Zaehlscheibe 0 and Feedback 12. A fifth element, if present, is the
                        ' aktiv switch.
                        If felder(2).ToString.Contains(".") Then
                            oAbl.Zaehlwerk = felder(2).ToString.Split("."c)(0)
                            oAbl.Zaehlscheibe = felder(2).ToString.Split("."c)(1)
                            oAbl.Feedback = felder(3)
                            If felder.Length = 5 Then oAbl.Aktiv = felder(4)
                            oMsg.colAblesungen.Add(oAbl)
                        Else
                            oAbl.Zaehlwerk = felder(2)
                            oAbl.Zaehlscheibe = felder(3)
                            oAbl.Feedback = felder(4)
                            If felder.Length = 6 Then oAbl.Aktiv = felder(5)
                            oMsg.colAblesungen.Add(oAbl)
                        End If
                    End If
                End If
            Loop Until zeile Is Nothing
        End Using
    End Sub
    ''' <summary>
    ''' Resets only the veraendert field; n is not used.
    ''' </summary>
    Public Sub Init(ByVal n As Integer)
        veraendert = False
    End Sub
    Public Sub AddFah(ByVal na As String, ByVal da As String)
        Dim oFah As New clsGravFahrt
        oFah.Init(na, da)
        colFah.Add(oFah)
    End Sub
    Public Sub DelFah(ByVal n As Integer)
        ' Collection positions start at 1, so n must lie in 1..Count. Any other n leaves the
        ' collection unchanged without a message.
        If colFah.Count >= n And n > 0 Then
            colFah.Remove(n)
        End If
    End Sub
    Public Sub DelAllFah()
        ' Removes every trip, and with them the devices, measurements and readings reachable from
        ' colFah, so the next Read starts from an empty tree.
        colFah.Clear()
    End Sub
End Class
