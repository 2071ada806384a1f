''' <summary>
''' Klasse ClsGravPunktdatei kapselt alle Infos und stellt Eigenschaften zur 
''' Verfügung
''' </summary>
Public Class ClsGravPunktdatei

    ''' <summary>
    ''' Deklaration der APIs
    ''' </summary>
    Public Declare Sub DefSystem Lib "koordtrans.dll" Alias "_DEFSYSTEM@16" (ByRef bezsysindex As Long,
                                                                             ByRef ellipsoidkennung As Long,
                                                                             ByRef abbildungskennung As Long,
                                                                             ByRef fehlerkennung As Long)

    Public Declare Sub GkoGeg Lib "koordtrans.dll" Alias "_GKOGEG@24" (ByRef bezugssystem As Long,
                                                                       ByRef rechtswert As Double,
                                                                       ByRef hochwert As Double,
                                                                       ByRef breite As Double,
                                                                       ByRef laenge As Double,
                                                                       ByRef fehler As Long)


    Public Declare Sub GegGko Lib "koordtrans.dll" Alias "_GEGGKO@32" (ByRef bezugssystem As Long,
                                                                       ByRef breite As Double,
                                                                       ByRef laenge As Double,
                                                                       ByRef meridiankennziffer As Long,
                                                                       ByRef rechtswert As Double,
                                                                       ByRef hochwert As Double,
                                                                       ByRef umrechnungskennung As Long,
                                                                       ByRef fehler As Long)


    Public dateiname As String
    ''' <summary>
    ''' Holds the points keyed by their pkz text. Read and Aktualisiere add to it, while GetPunkt,
    ''' Punktliste and UeberschreibeTextdatei walk it in insertion order. Because of the key, only
    ''' one point per pkz can be stored.
    ''' </summary>
    Public colGravPunkte As New Collection

    ''' <summary>
    ''' Splittet den Text innerhalb einer Zeile in Felder auf. Trennzeichen ist das Komma.
    ''' </summary>
    ''' <param name="zeile">Zeile, die aufgespaltet werden soll.</param>
    ''' <param name="felder">Arraylist, in der das Ergebnis zu finden ist.</param>
    Public Function Kommatext(ByVal zeile As String, ByRef felder As ArrayList) As Integer

        ' Every quote character toggles this flag, so a comma between an opening quote and the
        ' next quote counts as text, not as a separator.
        Dim inAnfuehrungszeichen As Boolean = False
        Dim Letzt_Komma, anzkomma As Integer
        ' Starting at -1 makes the return value the number of separators minus one. "A,B,C" has
        ' two commas and returns 1, and a line with no comma returns -1 while still yielding one
        ' field.
        anzkomma = -1
        Dim i As Integer
        felder.Clear()
        ' An empty line gives an empty list and 0, which differs from the -1 returned for a single
        ' field.
        If zeile.Length = 0 Then
            Kommatext = 0
            Exit Function
        End If
        Dim feld As String
        ' A field loses its enclosing quotes only if it starts with a quote. Example:
        ' P1,"x,y",Z9 gives P1, x,y and Z9 and returns 1.
        For i = 0 To zeile.Length - 1
            If zeile.Substring(i, 1) = ControlChars.Quote Then
                inAnfuehrungszeichen = Not inAnfuehrungszeichen
            End If
            If zeile.Substring(i, 1) = "," AndAlso inAnfuehrungszeichen = False Then
                ' Letzt_Komma starts at the Integer default 0, so the first field runs from the
                ' start of the line. An empty middle field, as in "A,,B", is still added as an
                ' empty string, which keeps the later columns in place.
                feld = zeile.Substring(Letzt_Komma, i - Letzt_Komma)
                If feld.Length > 1 Then
                    ' Cuts off the first and last character on the assumption that the field ends
                    ' with the matching quote. A one-character field, even a lone quote, is kept
                    ' as it is.
                    If feld.Substring(0, 1) = ControlChars.Quote Then feld = feld.Substring(1, feld.Length - 2)
                End If
                anzkomma = anzkomma + 1
                felder.Add(feld)

                Letzt_Komma = i + 1
            End If
        Next i
        ' After the loop i equals zeile.Length, so this takes the rest after the last separator.
        ' The last field is unquoted like the others and kept unless it is empty; it is not
        ' counted in the return value.
        feld = zeile.Substring(Letzt_Komma, i - Letzt_Komma)
        If feld.Length > 1 Then
            If feld.Substring(0, 1) = ControlChars.Quote Then feld = feld.Substring(1, feld.Length - 2)
        End If
        If feld.Length > 0 Then
            felder.Add(feld)
        End If
        Kommatext = anzkomma
    End Function

    ''' <summary>
    ''' Checks every point's pkz and writes each distinct valid one to datei, one per line. It
    ''' returns 0 when all pass and 1 when no target name is given, in which case nothing is
    ''' written. It returns 2 when at least one pkz is not ten characters long after trimming; the
    ''' file is still written, with only the valid entries.
    ''' </summary>
    Public Function Punktliste(ByRef colFehler As Collection, datei As String)
        Punktliste = 0

        If Trim(datei).Length = 0 Then
            colFehler.Add("Zieldatei nicht benannt.")
            Punktliste = 1
            Exit Function
        End If

        '##################################################
        'punkte prüfen
        '##################################################
        Dim lstpkz As New ArrayList
        For Each objGP As clsGravPunkt In colGravPunkte

            ' The length is tested on the trimmed value, but the untrimmed pkz is what is
            ' deduplicated and written, so surrounding spaces pass this test and stay in the
            ' output.
            If Trim(objGP.pkz).Length <> 10 Then
                colFehler.Add("""" & Trim(objGP.pkz) & """" & " Punktkennzeichen ist nicht 10 stellig.")
                Punktliste = 2
            Else
                ' Keeps the first occurrence of each pkz, in collection order.
                If Not lstpkz.Contains(objGP.pkz) Then
                    lstpkz.Add(objGP.pkz)
                End If
            End If

        Next

        ' The StreamWriter creates or truncates datei. It is reached after result 2 as well.
        Using sw As New System.IO.StreamWriter(datei)
            With sw
                For i = 0 To lstpkz.Count - 1
                    .WriteLine(lstpkz(i))
                Next
                .Close()
            End With

        End Using

    End Function
    ''' <summary>
    ''' Liest Punktdatei
    ''' </summary>
    ''' <param name="fehler">Fehlercollection</param>
    Public Sub Read(ByVal datei As String, modus As Integer, ByRef fehler As Collection)
        ' Each line read becomes one point in colGravPunkte. Format errors and repeated keys are
        ' appended to fehler and that line is skipped, but reading goes on to the end of the file.
        Dim zeile As String
        Dim anz As Integer
        Dim felderAuftrag As New ArrayList

        If Not System.IO.File.Exists(datei) Then
            fehler.Add("Punktdatei " & """" & datei & """" & " nicht gefunden.")
            Exit Sub
        End If

        '###########################################################################
        'Begin Landessystem usw. festlegen
        '###########################################################################
        Dim rw, hw, breite, laenge As Double
        Dim fehlercode As Integer
        ' Sets up the coordinate system in the DLL before any GkoGeg or GegGko call in the loop.
        ' fehlercode is passed by reference and overwritten by each later call.
        DefSystem(1, 4, 2, fehlercode)
        '###########################################################################
        'Ende änden
        '###########################################################################

        anz = 0

        Using sr As System.IO.StreamReader = System.IO.File.OpenText(datei)

            Do
                zeile = sr.ReadLine
                ' ReadLine returns Nothing at the end of the file, which both skips this block and
                ' ends the Do loop. anz is the line number used in the error messages.
                If zeile IsNot Nothing AndAlso zeile IsNot "" Then
                    anz += 1
                    Kommatext(zeile, felderAuftrag)

                    ' Eight columns are required: pkz, ap, pst, lst, the two coordinates, hst and
                    ' height. Columns 9 to 13 are optional.
                    If felderAuftrag.Count < 8 Then
                        fehler.Add("Zeile: " & anz & ". Formatfehler. Es werden mindestens 8 Elemente erwartet.")

                    Else
                        ''regulärer Punkt
                        Dim objGP As New clsGravPunkt With {
                            .pkz = felderAuftrag(0),
                            .ap = felderAuftrag(1),
                            .pst = felderAuftrag(2),
                            .lst = felderAuftrag(3),
                            .strBreite = felderAuftrag(4),
                            .strLaenge = felderAuftrag(5),
                            .h_schwere = 1, '0=fehlt (noch), 1=durch Voreinstellung gesetzt, 2=aus Gravediatei gesetzt
                            .g_schwere = 1
                        }

                        ' An lst of "489" marks lines whose columns 5 and 6 hold Rechtswert and
                        ' Hochwert, which are converted to breite and laenge. Any other lst means
                        ' the columns already hold breite and laenge, which are converted to
                        ' Rechtswert and Hochwert. strBreite and strLaenge keep the raw text in
                        ' both cases.
                        If objGP.lst = "489" Then
                            objGP.Rechtswert = felderAuftrag(4)
                            objGP.Hochwert = felderAuftrag(5)
                            ' Val reads a dot as the decimal point regardless of culture. The DLL
                            ' receives temporary copies of these results by reference.
                            GkoGeg(1, Val(felderAuftrag(4)), Val(felderAuftrag(5)), breite, laenge, fehlercode)
                            objGP.breite = breite
                            ' The Double becomes text in the current culture, which may use a
                            ' decimal comma. Replacing the comma keeps breite and laenge in dot
                            ' notation, like the file.
                            objGP.breite = objGP.breite.Replace(",", ".")
                            objGP.laenge = laenge
                            objGP.laenge = objGP.laenge.Replace(",", ".")
                        Else
                            objGP.breite = felderAuftrag(4)
                            objGP.laenge = felderAuftrag(5)
                            GegGko(1, Val(felderAuftrag(4)), Val(felderAuftrag(5)), 32, rw, hw, 2, fehlercode)
                            objGP.Rechtswert = rw
                            objGP.Hochwert = hw
                        End If
                        objGP.hst = felderAuftrag(6)
                        ' Val stops at the first character it cannot read and gives 0 for text
                        ' that is not a number, so a malformed height becomes 0 without any error.
                        objGP.hoehe = Val(felderAuftrag(7))
                        If felderAuftrag.Count > 8 Then

                            objGP.sst = felderAuftrag(8)
                        End If
                        If felderAuftrag.Count > 9 Then
                            ' TryParse, in the current culture, only decides whether column 10 is
                            ' numeric; on success the stored value comes from Val instead. When
                            ' the column is empty, not numeric or missing, schwere is 981000 plus
                            ' height times the Freiluftgradiente text from FrmOptionen, and
                            ' h_schwere becomes 2. For example, height 100 with gradient text 2
                            ' gives 981200. That options text must parse as a number, or
                            ' Double.Parse throws.
                            If Double.TryParse(felderAuftrag(9), objGP.schwere) = False Then
                                objGP.schwere = 981000 + objGP.hoehe * Double.Parse(FrmOptionen.txtFreiluftgradiente.Text)
                                objGP.h_schwere = 2
                            Else
                                objGP.schwere = Val(felderAuftrag(9))
                            End If
                        Else
                            objGP.schwere = 981000 + objGP.hoehe * Double.Parse(FrmOptionen.txtFreiluftgradiente.Text)
                            objGP.h_schwere = 2
                        End If
                        If felderAuftrag.Count > 10 Then
                            ' Column 11 follows the same pattern: without a usable value the
                            ' options gradient itself is used and g_schwere becomes 2.
                            If Double.TryParse(felderAuftrag(10), objGP.gradiente) = False Then
                                objGP.gradiente = Double.Parse(FrmOptionen.txtFreiluftgradiente.Text)
                                objGP.g_schwere = 2
                            Else
                                objGP.gradiente = Val(felderAuftrag(10))
                            End If
                        Else
                            objGP.gradiente = Double.Parse(FrmOptionen.txtFreiluftgradiente.Text)
                            objGP.g_schwere = 2
                        End If
                        If felderAuftrag.Count > 11 Then
                            objGP.dh = Val(felderAuftrag(11))
                        End If
                        ' name comes from column 13 and is empty when that column is absent. A
                        ' line ending in a comma also gives an empty name, because Kommatext drops
                        ' an empty last field.
                        If felderAuftrag.Count > 12 Then
                            objGP.name = felderAuftrag(12)
                        Else
                            objGP.name = ""
                        End If
                        ' Contains checks the key, so the first line with a given pkz wins. Later
                        ' lines with that pkz are reported and dropped.
                        If colGravPunkte.Contains(objGP.pkz) Then
                            fehler.Add("Punktdatei: Das Punktkennzeichen " & """" & objGP.pkz & """" & " ist doppelt vorhanden und wird überlesen! Bitte korrigieren und erneut auswerten.")

                        Else
                            colGravPunkte.Add(objGP, objGP.pkz)

                        End If

                    End If
                End If

            Loop Until zeile Is Nothing

        End Using

    End Sub


    ''' <summary>
    ''' Aktualisiert eine Punktdatei
    ''' </summary>
    ''' <param name="fehler">Fehlercollection</param>
    Public Sub Aktualisiere(ByVal datei As String, ByRef fehler As Collection)
        ' Reads the file the same way as Read but adds only points whose pkz is not yet in
        ' colGravPunkte. It then rewrites the same file from the whole collection, so points that
        ' were loaded earlier from elsewhere also end up in the file.
        Dim zeile As String
        Dim anz As Integer
        Dim felderAuftrag As New ArrayList

        If Not System.IO.File.Exists(datei) Then
            fehler.Add("Punktdatei " & """" & datei & """" & " nicht gefunden.")
            Exit Sub
        End If

        '###########################################################################
        'Begin Landessystem usw. festlegen
        '###########################################################################
        Dim rw, hw, breite, laenge As Double
        Dim fehlercode As Integer
        DefSystem(1, 4, 2, fehlercode)
        '###########################################################################
        'Ende änden
        '###########################################################################

        anz = 0

        Using sr As System.IO.StreamReader = System.IO.File.OpenText(datei)

            Do
                zeile = sr.ReadLine
                If zeile IsNot Nothing AndAlso zeile IsNot "" Then
                    anz += 1
                    Kommatext(zeile, felderAuftrag)

                    If felderAuftrag.Count < 8 Then
                        fehler.Add("Zeile: " & anz & ". Formatfehler. Es werden mindestens 8 Elemente erwartet.")

                    Else
                        ''regulärer Punkt
                        Dim objGP As New clsGravPunkt With {
                            .pkz = felderAuftrag(0),
                            .ap = felderAuftrag(1),
                            .pst = felderAuftrag(2),
                            .lst = felderAuftrag(3),
                            .strBreite = felderAuftrag(4),
                            .strLaenge = felderAuftrag(5),
                            .h_schwere = 1, '0=fehlt (noch), 1=durch Voreinstellung gesetzt, 2=aus Gravediatei gesetzt
                            .g_schwere = 1
                        }
                        Dim schonvorhanden As Boolean = False

                        ' A linear search by pkz over the whole collection. For an existing point
                        ' the line's values are ignored and the stored point is left as it is.
                        For Each vorhandenerPunkt As clsGravPunkt In colGravPunkte
                            If vorhandenerPunkt.pkz = objGP.pkz Then
                                schonvorhanden = True
                            End If
                        Next


                        If Not schonvorhanden = True Then

                            If objGP.lst = "489" Then
                                objGP.Rechtswert = felderAuftrag(4)
                                objGP.Hochwert = felderAuftrag(5)
                                GkoGeg(1, Val(felderAuftrag(4)), Val(felderAuftrag(5)), breite, laenge, fehlercode)
                                objGP.breite = breite
                                objGP.breite = objGP.breite.Replace(",", ".")
                                objGP.laenge = laenge
                                objGP.laenge = objGP.laenge.Replace(",", ".")
                            Else
                                objGP.breite = felderAuftrag(4)
                                objGP.laenge = felderAuftrag(5)
                                GegGko(1, Val(felderAuftrag(4)), Val(felderAuftrag(5)), 32, rw, hw, 2, fehlercode)
                                objGP.Rechtswert = rw
                                objGP.Hochwert = hw
                            End If
                            objGP.hst = felderAuftrag(6)
                            objGP.hoehe = Val(felderAuftrag(7))
                            If felderAuftrag.Count > 8 Then

                                objGP.sst = felderAuftrag(8)
                            End If
                            If felderAuftrag.Count > 9 Then
                                If Double.TryParse(felderAuftrag(9), objGP.schwere) = False Then
                                    objGP.schwere = 981000 + objGP.hoehe * Double.Parse(FrmOptionen.txtFreiluftgradiente.Text)
                                    objGP.h_schwere = 2
                                Else
                                    objGP.schwere = Val(felderAuftrag(9))
                                End If
                            Else
                                objGP.schwere = 981000 + objGP.hoehe * Double.Parse(FrmOptionen.txtFreiluftgradiente.Text)
                                objGP.h_schwere = 2
                            End If
                            If felderAuftrag.Count > 10 Then
                                ' Unlike Read, this path leaves g_schwere at 1 whether or not the
                                ' fallback gradient is used.
                                If Double.TryParse(felderAuftrag(10), objGP.gradiente) = False Then
                                    objGP.gradiente = Double.Parse(FrmOptionen.txtFreiluftgradiente.Text)
                                Else
                                    objGP.gradiente = Val(felderAuftrag(10))
                                End If
                            Else
                                objGP.gradiente = Double.Parse(FrmOptionen.txtFreiluftgradiente.Text)
                            End If
                            If felderAuftrag.Count > 11 Then
                                objGP.dh = Val(felderAuftrag(11))
                            End If
                            If felderAuftrag.Count > 12 Then
                                objGP.name = felderAuftrag(12)
                            Else
                                objGP.name = ""
                            End If
                            ' Resets h_schwere to 1 for every point added here, whatever the
                            ' schwere branches above chose.
                            objGP.h_schwere = 1
                            If colGravPunkte.Contains(objGP.pkz) Then
                                fehler.Add("Punktdatei: Das Punktkennzeichen " & """" & objGP.pkz & """" & " ist doppelt vorhanden und wird überlesen! Bitte korrigieren und erneut auswerten.")

                            Else
                                colGravPunkte.Add(objGP, objGP.pkz)

                            End If

                        End If

                    End If
                End If

            Loop Until zeile Is Nothing

            ' The reader is closed before UeberschreibeTextdatei writes to the same path, because
            ' an open reader would still hold the file. Closing again at End Using is allowed.
            sr.Close()
            UeberschreibeTextdatei(datei)
        End Using

    End Sub

    ''' <summary>
    ''' Finds the stored point with the same pkz by linear search and replaces the caller's
    ''' reference with it, so later edits through that variable change the point in colGravPunkte.
    ''' It returns 1 on a hit. It returns 0 otherwise and leaves objSearch unchanged.
    ''' </summary>
    Public Function GetPunkt(ByRef objSearch As clsGravPunkt) As Integer
        For Each obj As clsGravPunkt In colGravPunkte
            If objSearch.pkz = obj.pkz Then
                objSearch = obj
                GetPunkt = 1
                Exit Function
            End If
        Next
        GetPunkt = 0
    End Function

    ''' <summary>
    ''' Überschreibt eine Textdatei
    ''' </summary>
    Private Sub UeberschreibeTextdatei(ByVal datei As String)

        ' Builds one line per point in collection order. With an empty collection the array has
        ' length zero and the file is written empty.
        Dim saZeile(colGravPunkte.Count - 1) As String

        Dim i = 0
        ' Puts quotes around text that contains a comma, so Kommatext reads it back as one field.
        ' Nothing passes through and concatenates as an empty field.
        Dim feld As Func(Of String, String) = Function(t) If(t IsNot Nothing AndAlso t.Contains(","), ControlChars.Quote & t & ControlChars.Quote, t)
        For Each gdp As clsGravPunkt In colGravPunkte
            Dim sschwere As String
            ' Zero is written as an empty field. On the next Read an empty schwere fails TryParse
            ' and is recomputed from the height with h_schwere 2, and an empty gradiente falls
            ' back to the options value.
            If gdp.schwere = 0 Then
                sschwere = ""
            Else
                sschwere = gdp.schwere.ToString.Replace(",", ".")
            End If
            Dim sgradiente As String
            If gdp.gradiente = 0 Then
                sgradiente = ""

            Else
                sgradiente = gdp.gradiente.ToString.Replace(",", ".")

            End If
            Dim sdh As String
            ' A zero dh is written empty; Val of an empty field gives 0 again, so the value
            ' survives a round trip.
            If gdp.dh = 0 Then
                sdh = ""

            Else
                sdh = gdp.dh.ToString.Replace(",", ".")

            End If

            ' Same 13-column order that Read expects. strBreite and strLaenge are written as read,
            ' not the converted values. Culture decimal commas become dots, and a text field
            ' holding a comma is quoted, as Kommatext reads it back.
            saZeile(i) = feld(gdp.pkz) & "," & feld(gdp.ap) & "," & feld(gdp.pst) & "," & feld(gdp.lst) & "," & feld(gdp.strBreite) & "," & feld(gdp.strLaenge) & "," & feld(gdp.hst) & "," & gdp.hoehe.ToString.Replace(",", ".") & "," & feld(gdp.sst) & "," & sschwere & "," & sgradiente & "," & sdh & "," & feld(gdp.name)
            i += 1
        Next

        ' WriteAllLines replaces the whole file, so any line Read rejected, whether for format or
        ' for a repeated pkz, is not in the rewritten file.
        System.IO.File.WriteAllLines(datei, saZeile)

    End Sub
End Class
''' <summary>
''' A transfer container for a list of points, referenced from clsUebergabe.gravPunkte. punkte is
''' Nothing until it is assigned.
''' </summary>
Public Class clsGravPunktdateiUebergabe
    Public Sub New()

    End Sub

    Public Property punkte As List(Of clsGravPunkt)

End Class
Public Class clsGravPunktUebergabe
    Public Sub New()

    End Sub

End Class
