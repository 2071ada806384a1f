''' <summary>
''' Holds one gravimeter measurement as string header fields, double result fields and a 1-based
''' Collection of ClsGravAblesung readings. Init resets the header and empties the readings, and
''' AddAbl appends readings stamped with the current label and counter. ShowAbl and SaveAbl move
''' readings to and from a five-column grid by row position, so SaveAbl expects the row order that
''' ShowAbl wrote. GetWertZeit and GetMinMaxZeit reduce the readings to averages and a time span.
''' </summary>
Public Class clsGravMessung

    Private Const COL_NR As Integer = 0 'interner Zähler
    Private Const COL_ZEITHMS As Integer = 1
    Private Const COL_SCHEIBE As Integer = 2
    Private Const COL_FEEDBACK As Integer = 3
    Private Const COL_REDUZIERT As Integer = 4

    Public bezeichnung, nIndex, indexF, indexG, indexN, indexP As String
    Public status, mf, bemerkung, verkehr, spannung, gravtemperatur, lufttemperatur, luftdruck, hoehe As String
    Private _zaehlwerk As String
    Public colAblesungen As New Collection

    Public zeitHMS As String
    Public zeit, wert, gewicht, drift, verb, redundanz, normVerb, grobFehler, einfluss, wertAusg As Double

    ''' <summary>
    ''' The start values 24 and 0 bracket a day in decimal hours, so with no readings min stays 24
    ''' and max 0, leaving min above max.
    ''' </summary>
    Public Sub GetMinMaxZeit(ByRef min As Double, ByRef max As Double)
        Dim abl As ClsGravAblesung

        min = 24
        max = 0
        For Each abl In colAblesungen
            If abl.UhrzeitDez < min Then
                min = abl.UhrzeitDez
            End If
            If abl.UhrzeitDez > max Then
                max = abl.UhrzeitDez
            End If
        Next

    End Sub

    ''' <summary>
    ''' Val reads only period decimals, so korrWert must already use a period. With no readings the
    ''' ByRef arguments keep the caller's values.
    ''' </summary>
    Public Sub GetWertZeit(ByRef wert As Double, ByRef zeit As Double)
        Dim abl As ClsGravAblesung
        Dim summeWert, summeZeit As Double

        summeWert = 0
        summeZeit = 0
        For Each abl In colAblesungen
            summeWert += Val(abl.korrWert)
            summeZeit += abl.UhrzeitDez
        Next

        If colAblesungen.Count > 0 Then
            wert = summeWert / colAblesungen.Count
            zeit = summeZeit / colAblesungen.Count
        End If

    End Sub

    ''' <summary>
    ''' Under binary string comparison, the characters strictly between "+" and "0" are comma,
    ''' hyphen, period and slash, and each becomes a colon, so "12.30.15" turns into "12:30:15".
    ''' </summary>
    Public Function KommaToDoppelPunkt(txt As String) As String
        Dim i As Integer
        Dim ergebnis As String = ""

        If txt Is Nothing Then Return txt

        For i = 0 To txt.Length - 1
            If txt.Substring(i, 1) > "+" And txt.Substring(i, 1) < "0" Then
                ergebnis &= ":"
            Else
                ergebnis &= txt.Substring(i, 1)
            End If
        Next

        Return ergebnis
    End Function

    ''' <summary>
    ''' Changes every comma to a period so Val can parse the text, e.g. "3,5" becomes "3.5"; Nothing
    ''' is returned unchanged.
    ''' </summary>
    Public Function KommaToPunkt(txt As String) As String
        Dim i As Integer
        Dim ergebnis As String = ""

        If txt Is Nothing Then Return txt

        For i = 0 To txt.Length - 1
            If Not (txt.Substring(i, 1) = ",") Then
                ergebnis &= txt.Substring(i, 1)
            Else
                ergebnis &= "."
            End If
        Next

        Return ergebnis
    End Function

    Public Sub Init(na As String, n As Integer)


        indexG = na
        nIndex = ""
        ' n is zero-based, so n = 0 gives "Messung Nr.1".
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
        ' The setter stores this empty string as "0".
        zaehlwerk = ""
        colAblesungen.Clear()

    End Sub

    Public Sub ShowInGrd(grd As DataGridView)

        grd.RowCount = 11
        grd.ColumnCount = 2

        grd.Rows(0).Cells(1).Value = bezeichnung
        grd.Rows(1).Cells(1).Value = indexP
        grd.Rows(2).Cells(1).Value = status
        grd.Rows(3).Cells(1).Value = mf
        grd.Rows(4).Cells(1).Value = spannung
        grd.Rows(5).Cells(1).Value = gravtemperatur
        grd.Rows(6).Cells(1).Value = lufttemperatur
        grd.Rows(7).Cells(1).Value = luftdruck
        grd.Rows(8).Cells(1).Value = hoehe
        grd.Rows(9).Cells(1).Value = zaehlwerk
        grd.Rows(10).Cells(1).Value = bemerkung

    End Sub

    Public Sub AddAbl()
        Dim abl As New ClsGravAblesung

        ' The reading copies the label and counter as they are now; later changes reach it only
        ' through SaveAbl.
        abl.Init(Me.bezeichnung, Me.zaehlwerk)
        colAblesungen.Add(abl)

    End Sub

    Public Sub DelAbl(n As Integer)

        ' Collection positions start at 1, so n is the n-th reading; an n above Count is ignored.
        If colAblesungen.Count >= n Then
            colAblesungen.Remove(n)
        End If

    End Sub

    Public Sub DelAllAbl()

        colAblesungen.Clear()

    End Sub

    Public Sub ShowAbl(grd As DataGridView)
        Dim i As Integer
        Dim abl As Object

        grd.ColumnCount = 5

        If colAblesungen.Count > 0 Then
            grd.Visible = True
            grd.RowCount = colAblesungen.Count

            i = 0
            For Each abl In colAblesungen
                i += 1
                ' Fetches the loop's current item again by its 1-based position; abl is Object, so
                ' its members are resolved at run time.
                abl = colAblesungen(i)

                grd.Rows(i - 1).Cells(COL_NR).Value = i
                grd.Rows(i - 1).Cells(COL_ZEITHMS).Value = abl.uhrzeitHMS
                grd.Rows(i - 1).Cells(COL_SCHEIBE).Value = abl.zaehlscheibe
                grd.Rows(i - 1).Cells(COL_FEEDBACK).Value = abl.feedback
                ' Rounds to three decimals and forces a period, e.g. 9,81234 in a comma culture is
                ' shown as 9.812.
                grd.Rows(i - 1).Cells(COL_REDUZIERT).Value = KommaToPunkt(Format(abl.korrWert, "0.000"))
            Next
        Else
            ' The hidden grid keeps one blank row; SaveAbl reads its empty number cell as 0 and
            ' skips it.
            grd.Visible = False
            grd.RowCount = 1
            i = 0
            grd.Rows(i).Cells(COL_NR).Value = ""
            grd.Rows(i).Cells(COL_ZEITHMS).Value = ""
            grd.Rows(i).Cells(COL_SCHEIBE).Value = ""
            grd.Rows(i).Cells(COL_FEEDBACK).Value = ""
            grd.Rows(i).Cells(COL_REDUZIERT).Value = ""
        End If

    End Sub

    Public Sub SaveAbl(grd As DataGridView)
        Dim i As Integer
        Dim abl As ClsGravAblesung

        For i = 0 To grd.RowCount - 1
            ' Only rows with a positive number are saved. Row i maps to collection item i + 1, the
            ' same numbering that ShowAbl wrote.
            If CInt(Val(grd.Rows(i).Cells(COL_NR).Value)) > 0 Then
                abl = colAblesungen(i + 1)
                abl.indexM = Me.bezeichnung
                abl.UhrzeitHMS = grd.Rows(i).Cells(COL_ZEITHMS).Value
                abl.Zaehlwerk = Me.zaehlwerk
                abl.Zaehlscheibe = KommaToPunkt(grd.Rows(i).Cells(COL_SCHEIBE).Value)
                abl.Feedback = KommaToPunkt(grd.Rows(i).Cells(COL_FEEDBACK).Value)

            End If
        Next

    End Sub

    Public Property zaehlwerk As String
        Get
            Return _zaehlwerk
        End Get
        Set(value As String)
            ' Any non-numeric text, including an empty string, is stored as "0".
            If Not IsNumeric(value) Then
                _zaehlwerk = 0
            Else
                _zaehlwerk = value
            End If
        End Set
    End Property

End Class


Public Class clsGravMessungUebergabe

    Public Property status As String
    Public Property indexP As String
    Public Property ablessungen As List(Of clsGravAblessungUebergabe)

End Class
