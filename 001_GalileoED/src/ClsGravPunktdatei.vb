' Reads a comma-separated point file into a keyed collection of clsGravPunkt objects, finds points
' by identifier, and writes the distinct 10-character identifiers to a text file. Read splits each
' line with Kommatext and stores the points in colGravPunkte, so GetPunkt and Punktliste only see
' data after Read has run. Problems are appended as message strings to a caller-supplied
' collection instead of being thrown.
Option Strict Off
Option Explicit On
Imports System.IO
Public Class ClsGravPunktdatei

    ''' <summary>
    ''' External routines of koordtrans.dll with every argument passed by reference; Read calls
    ''' DefSystem with fixed codes before it reads any line.
    ''' </summary>
    Public Declare Sub DefSystem Lib "koordtrans.dll" Alias "_DEFSYSTEM@16" (ByRef bezsysindex As Long, ByRef ellipsoidkennung As Long, ByRef abbildungskennung As Long, ByRef fehlerkennung As Long)
    Public Declare Sub GkoGeg Lib "koordtrans.dll" Alias "_GKOGEG@24" (ByRef bezugssystem As Long, ByRef rechtswert As Double, ByRef hochwert As Double, ByRef breite As Double, ByRef laenge As Double, ByRef fehler As Long)

    Public dateiname As String
    ''' <summary>
    ''' Points keyed by identifier, so adding a second point with the same identifier makes
    ''' Collection.Add throw.
    ''' </summary>
    Public colGravPunkte As New Collection

    ''' <summary>
    ''' Splits at commas outside double quotes and returns the number of comma-terminated fields
    ''' minus one; for the line a,"b,c",d the fields are a, b,c and d and the result is 1.
    ''' </summary>
    Public Function Kommatext(zeile As String, ByRef felder As ArrayList) As Integer
        Dim pos As Integer
        Dim inAnf As Boolean
        Dim lastPos As Integer
        Dim anzFelder As Integer

        inAnf = False
        anzFelder = -1
        felder.Clear()
        For pos = 0 To zeile.Length - 1
            ' Quotes stay in the text; they only toggle whether a comma splits.
            If zeile.Substring(pos, 1) = """" Then inAnf = Not inAnf 'Hochkommata werden erst einmal übernommen.
            If zeile.Substring(pos, 1) = "," And Not inAnf Then
                Dim feld As String
                feld = zeile.Substring(lastPos, pos - lastPos)
                ' A field starting with a quote loses its first and last character; an empty field
                ' is still added.
                If feld.Length > 1 Then
                    If feld.Substring(0, 1) = """" Then
                        feld = feld.Substring(1, feld.Length - 2) 'Hochkommata entfernen
                    End If
                End If
                anzFelder = anzFelder + 1
                felder.Add(feld)
                lastPos = pos + 1
            End If
        Next
        'Letztes Feld speichern
        Dim letztesFeld As String
        ' After the loop pos equals zeile.Length, so this is the rest of the line; it gets no
        ' quote removal and is dropped when empty, so a trailing comma adds no field.
        letztesFeld = zeile.Substring(lastPos, pos - lastPos)
        If letztesFeld.Length > 0 Then
            felder.Add(letztesFeld)
        End If
        Return anzFelder
    End Function

    ''' <summary>
    ''' Returns 1 without writing when no file name is given, 2 when some identifier is not 10
    ''' characters after trimming (reported and left out), otherwise 0; the file is written even
    ''' when rc is 2.
    ''' </summary>
    Public Function Punktliste(ByRef colFehler As Collection, datei As String)
        Dim pkt As clsGravPunkt
        Dim colPkz As New ArrayList
        Dim pos As Integer
        Dim rc As Integer = 0

        If Trim(datei).Length = 0 Then
            colFehler.Add("Zieldatei nicht benannt.")
            Return 1
        End If

        For Each pkt In colGravPunkte
            If Trim(pkt.pkz).Length <> 10 Then
                colFehler.Add("""" & Trim(pkt.pkz) & """ Punktkennzeichen ist nicht 10 stellig.")
                rc = 2
            Else
                'Punkt einfügen, sofern er noch nicht in der Collection existiert
                If Not colPkz.Contains(pkt.pkz) Then
                    colPkz.Add(pkt.pkz)
                End If
            End If
        Next

        Using sw As New StreamWriter(datei)
            For pos = 0 To colPkz.Count - 1
                sw.WriteLine(colPkz(pos))
            Next
            sw.Close()
        End Using
        Return rc
    End Function

    Public Sub Read(datei As String, modus As Integer, ByRef fehler As Collection)
        '   modus 0 = Punktdatei lesen.
        Dim line As String
        Dim lineNr As Integer
        Dim colDaten As New ArrayList
        Dim systm_in, ellipsoid, abbildung As Long
        Dim fehlerk As Integer
        Dim pkt As clsGravPunkt

        If Not File.Exists(datei) Then
            fehler.Add("Punktdatei """ & datei & """ nicht gefunden.")
            Exit Sub
        End If

        systm_in = 1 'Punkte sind in Gauss Krüger Koordinaten
        ellipsoid = 4
        abbildung = 2
        DefSystem(systm_in, ellipsoid, abbildung, fehlerk)

        lineNr = 0
        Using fp As StreamReader = File.OpenText(datei)
            Do
                line = fp.ReadLine
                If Not (line Is Nothing) Then
                    If line Is "" Then
                        'do nothing
                    Else
                        lineNr = lineNr + 1
                        ' Kommatext clears colDaten first, so it holds only this line's fields.
                        Me.Kommatext(line, colDaten)
                        If colDaten.Count < 8 Then
                            fehler.Add("Zeile: " & lineNr & ". Formatfehler. Es werden mindestens 8 Elemente erwartet.")
                        Else
                            pkt = New clsGravPunkt
                            pkt.pkz = colDaten(0)
                            pkt.ap = colDaten(1)
                            pkt.pst = colDaten(2)
                            pkt.lst = colDaten(3)

                            If pkt.lst = "489" Then 'UTM
                                ' Decimal commas become periods, e.g. 52,5 becomes 52.5.
                                pkt.breite = colDaten(4).Replace(",", ".")
                                pkt.laenge = colDaten(5).Replace(",", ".")
                            Else
                                pkt.breite = colDaten(4).Replace(",", ".")
                                pkt.laenge = colDaten(5).Replace(",", ".")
                            End If
                            pkt.hst = colDaten(6)
                            pkt.hoehe = colDaten(7)
                            ' Columns 8 to 11 are optional; missing ones leave those fields
                            ' Nothing.
                            If colDaten.Count > 8 Then
                                pkt.sst = colDaten(8)
                            End If
                            If colDaten.Count > 9 Then
                                pkt.schwere = colDaten(9)
                            End If
                            If colDaten.Count > 10 Then
                                pkt.gradiente = colDaten(10)
                            End If
                            If colDaten.Count > 11 Then
                                pkt.name = colDaten(11)
                            End If

                            ' A repeated identifier in the file makes Add throw, ending Read
                            ' before the rest of the file.
                            Me.colGravPunkte.Add(pkt, pkt.pkz)
                        End If
                    End If
                End If
            Loop Until line Is Nothing
        End Using

    End Sub

    ''' <summary>
    ''' Linear search by identifier; on a match the caller's variable is replaced by the stored
    ''' object and 1 is returned, otherwise objSearch is unchanged and 0 is returned.
    ''' </summary>
    Public Function GetPunkt(ByRef objSearch As clsGravPunkt) As Integer
        Dim pkt As clsGravPunkt

        For Each pkt In Me.colGravPunkte
            If objSearch.pkz = pkt.pkz Then
                objSearch = pkt
                Return 1
            End If
        Next

        Return 0
    End Function

End Class
