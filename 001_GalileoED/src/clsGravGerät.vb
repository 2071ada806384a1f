''' <summary>
''' One gravimeter of a trip, with its measurements in 1-based collection order.
''' </summary>
Public Class clsGravGerät


    Public indexF As String 'Geräteindex (wie beim Start der Messung eingegeben)
    Public bezeichnung As String 'Bezeichnung des Gravimeters (wird ggf.bei der Erfassung nachgetragen)
    Public typ As String 'Gerätetyp (LCR etc)
    Public polynom As String
    Public colMessungen As New Collection

    'Setzt Schnittstellenparameter
    Public Sub Init(ByVal na As String, ByVal n As Integer)

        indexF = na
        bezeichnung = na
        typ = "LCR"
        polynom = "1"

    End Sub

    'Erzeugt eine Messung und fügt es in die Collection ein   
    Public Sub AddMes()

        Dim objMessung As New clsGravMessung

        ' Passes the count before adding, which is the 0-based position of the new measurement.
        objMessung.Init(bezeichnung, colMessungen.Count)
        colMessungen.Add(objMessung)

        objMessung = Nothing

    End Sub


    'Löst eine Messung aus der Collection
    Public Sub DelMes(ByVal n As Integer)

        ' 1-based. An n outside 1..Count is ignored.
        If colMessungen.Count >= n And n > 0 Then colMessungen.Remove(n)

    End Sub


    'Löst alle Messungen aus der Collection
    Public Sub DelAllMes()

        colMessungen.Clear()

    End Sub


End Class
