' Holds one gravimeter measurement: descriptive values as strings plus a 1-based Collection of
' ClsGravAblesung readings. Init resets it, AddAbl appends readings seeded with the current name
' and counter, and GetMinMaxZeit and GetWertZeit summarise the readings' decimal times and
' corrected values. ShowAbl writes the readings to a grid in collection order and SaveAbl writes
' edited rows back by position, so SaveAbl depends on a grid filled by ShowAbl from the same
' collection.
Option Strict Off
Option Explicit On

Public Class clsGravMessung

    ''' <summary>
    ''' Grid column indexes shared by ShowAbl and SaveAbl, which must use the same layout.
    ''' </summary>
    Private Const COL_NR = 0
    Private Const COL_ZEITHMS = 1
    Private Const COL_SCHEIBE = 2
    Private Const COL_FEEDBACK = 3
    Private Const COL_REDUZIERT = 4
    Private _zaehlwerk As String
    Public bezeichnung As String 'Identifikation im gravimeter
    Public nIndex As String          'Listenindex
    Public indexF As String          'Filenummer im Gravimeter
    Public indexG As String          'Gruppe der Messung
    Public indexN As String          'von indexG abhängiger Name
    Public indexP As String          'Punktkennzeichnung
    Public status As String          'Status der Messung (1 = aktiv)
    Public mf As String              'Meterfaktor
    Public bemerkung As String
    Public verkehr As String         'z.Z. nicht benötigt
    Public spannung As String
    Public gravtemperatur As String
    Public lufttemperatur As String
    Public luftdruck As String
    Public hoehe As String
    Public colAblesungen As New Collection 'als Collection, damit die Struktur später leicht auf X-Agentur portierbar ist.

    Public Property zaehlwerk() As String
        Get
            Zaehlwerk = _zaehlwerk
        End Get

        Set(ByVal Value As String)
            ' Non-numeric input, including the empty string Init assigns, is stored as "0" through
            ' implicit conversion.
            If Not IsNumeric(Value) Then
                _zaehlwerk = 0
            Else
                _zaehlwerk = Value
            End If
        End Set
    End Property

    Public Sub GetMinMaxZeit(ByRef min As Double, ByRef max As Double)
        Dim ablesung As ClsGravAblesung

        ' Start values 24 and 0 bound a decimal hour and come back unchanged with no readings;
        ' times 9.5 and 10.25 give min 9.5 and max 10.25.
        min = 24
        max = 0
        For Each ablesung In colAblesungen
            If ablesung.UhrzeitDez < min Then
                min = ablesung.UhrzeitDez
            End If
            If ablesung.UhrzeitDez > max Then
                max = ablesung.UhrzeitDez
            End If
        Next
    End Sub

    Public Sub GetWertZeit(ByRef wert As Double, ByRef zeit As Double)
        Dim ablesung As ClsGravAblesung
        Dim summe_wert = 0.0
        Dim summe_zeit = 0.0

        For Each ablesung In colAblesungen
            ' Val reads only a leading number with a period as decimal mark; korrWert "1.2" and
            ' "1.4" at times 10.0 and 10.5 give wert 1.3 and zeit 10.25.
            summe_wert = summe_wert + Val(ablesung.korrWert)
            summe_zeit = summe_zeit + ablesung.UhrzeitDez
        Next
        ' With no readings wert and zeit keep the caller's values, which also avoids dividing by
        ' zero.
        If colAblesungen.Count > 0 Then
            wert = summe_wert / colAblesungen.Count
            zeit = summe_zeit / colAblesungen.Count
        End If
    End Sub

    Public Function KommaToDoppelPunkt(txt As String) As String
        Dim txtOut As String = ""
        Dim pos As Integer
        Dim zeichen As String

        If txt Is Nothing Then
            Return txt
        Else
            For pos = 0 To txt.Length - 1
                zeichen = txt.Substring(pos, 1)
                ' Each character comparing between "+" and "0" becomes a colon; under binary
                ' comparison that is comma, minus, period and slash, so 12.30.15 becomes 12:30:15.
                If zeichen > "+" And zeichen < "0" Then txtOut = txtOut & ":" Else txtOut = txtOut & zeichen
            Next
        End If
        Return txtOut
    End Function

    ''' <summary>
    ''' Replaces each comma by a period, e.g. 1234,500 becomes 1234.500; Nothing comes back as
    ''' Nothing.
    ''' </summary>
    Public Function KommaToPunkt(txt As String) As String
        Dim txtOut As String = ""
        Dim pos As Integer
        Dim zeichen As String

        If txt Is Nothing Then
            Return txt
        Else
            For pos = 0 To txt.Length - 1
                zeichen = txt.Substring(pos, 1)
                If zeichen = "," Then txtOut = txtOut & "." Else txtOut = txtOut & zeichen
            Next
        End If
        Return txtOut
    End Function

    Public Sub Init(na As String, n As Integer)
        indexG = na
        nIndex = ""
        ' + binds tighter than &, so n counts from zero: n = 0 gives "Messung Nr.1".
        bezeichnung = "Messung Nr." & n + 1
        indexP = ""
        status = "1"
        mf = "1"
        bemerkung = ""
        verkehr = ""
        spannung = ""
        gravtemperatur = ""
        lufttemperatur = ""
        luftdruck = ""
        hoehe = ""
        zaehlwerk = ""
        colAblesungen.Clear()
    End Sub

    Public Sub ShowInGrd(grd As DataGridView)
        ' Fills only column 1 of eleven fixed rows; column 0 is not written here.
        grd.RowCount = 11
        grd.ColumnCount = 2
        grd.Rows(0).Cells(1).Value = Me.bezeichnung
        grd.Rows(1).Cells(1).Value = Me.indexP
        grd.Rows(2).Cells(1).Value = Me.status
        grd.Rows(3).Cells(1).Value = Me.mf
        grd.Rows(4).Cells(1).Value = Me.spannung
        grd.Rows(5).Cells(1).Value = Me.gravtemperatur
        grd.Rows(6).Cells(1).Value = Me.lufttemperatur
        grd.Rows(7).Cells(1).Value = Me.luftdruck
        grd.Rows(8).Cells(1).Value = Me.hoehe
        grd.Rows(9).Cells(1).Value = Me.zaehlwerk
        grd.Rows(10).Cells(1).Value = Me.bemerkung
    End Sub

    Public Sub AddAbl()
        Dim objAblesung As New ClsGravAblesung
        ' The new reading takes the measurement's current name and counter value, so those must be
        ' set before adding.
        objAblesung.Init(bezeichnung, zaehlwerk)
        colAblesungen.Add(objAblesung)
    End Sub

    Public Sub DelAbl(n As Integer)
        ' n is a 1-based position; if it exceeds Count nothing is removed.
        If colAblesungen.Count >= n Then
            colAblesungen.Remove(n)
        End If
    End Sub

    Public Sub DelAllAbl()
        Me.colAblesungen.Clear()
    End Sub

    Public Sub ShowAbl(grd As DataGridView)
        Dim i As Integer
        Dim ablesung As Object
        Dim n As Integer

        grd.ColumnCount = 5
        If colAblesungen.Count > 0 Then
            grd.Visible = True
            grd.RowCount = colAblesungen.Count
            i = 0
            For Each ablesung In Me.colAblesungen
                i = i + 1
                ' Reads the item again by 1-based index i, so row i-1 shows the i-th reading and
                ' its number cell holds i.
                ablesung = Me.colAblesungen(i)
                grd.Rows(i - 1).Cells(COL_NR).Value = i
                grd.Rows(i - 1).Cells(COL_ZEITHMS).Value = ablesung.uhrzeitHMS
                grd.Rows(i - 1).Cells(COL_SCHEIBE).Value = ablesung.zaehlscheibe
                grd.Rows(i - 1).Cells(COL_FEEDBACK).Value = ablesung.feedback
                ' Three decimals, and any decimal comma the culture produces is turned into a
                ' period.
                grd.Rows(i - 1).Cells(COL_REDUZIERT).Value = KommaToPunkt(Format(ablesung.korrWert, "0.000"))
            Next ' ablesung
        Else
            ' The one blank row has an empty number cell, so SaveAbl skips it.
            grd.Visible = False
            grd.RowCount = 1
            n = 0 'wenn Sicht DataGrid, die leere Zeile anzeigen. Wenn sichtbar, kann man bereits ablesen.
            grd.Rows(n).Cells(COL_NR).Value = ""
            grd.Rows(n).Cells(COL_ZEITHMS).Value = ""
            grd.Rows(n).Cells(COL_SCHEIBE).Value = ""
            grd.Rows(n).Cells(COL_FEEDBACK).Value = ""
            grd.Rows(n).Cells(COL_REDUZIERT).Value = ""
        End If

    End Sub

    Public Sub SaveAbl(grd As DataGridView)
        Dim row As Integer
        Dim ablesung As ClsGravAblesung

        For row = 0 To grd.RowCount - 1
            ' Only rows with a positive number are copied, row r going to item r+1 as ShowAbl
            ' numbered them; korrWert is not written back.
            If CInt(Val(grd.Rows(row).Cells(COL_NR).Value)) > 0 Then
                ablesung = Me.colAblesungen(row + 1)
                ablesung.indexM = Me.bezeichnung
                ablesung.UhrzeitHMS = CStr(grd.Rows(row).Cells(COL_ZEITHMS).Value)
                ablesung.Zaehlwerk = zaehlwerk
                ablesung.Zaehlscheibe = KommaToPunkt(CStr(grd.Rows(row).Cells(COL_SCHEIBE).Value))
                ablesung.Feedback = KommaToPunkt(CStr(grd.Rows(row).Cells(COL_FEEDBACK).Value))
            End If
        Next
    End Sub

End Class
