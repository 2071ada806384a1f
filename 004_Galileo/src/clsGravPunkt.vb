''' <summary>
''' Public fields with no behaviour. klaffung, nMessungen, dMessung and hMessung start explicitly at
''' zero, and every other field starts at its type's default value.
''' </summary>
Public Class clsGravPunkt
    Public pkz, ap, pst, lst, strBreite, strLaenge, breite, laenge As String 'Strings
    Public hst As String
    Public name, Rechtswert, Hochwert As String
    Public hoehe, schwere, gradiente, dh, ergebnis, mf, mfl As Double
    Public klaffung As Double = 0
    Public nMessungen As Integer = 0
    Public dMessung As Double = 0 'Messdauer
    Public hMessung As Double = 0 'Messhoehe
    Public h_schwere, g_schwere As Integer
    Public tag As String
    Public summepvv, summered As Double
    Public sst As String
    Public npIndex As Integer
End Class
