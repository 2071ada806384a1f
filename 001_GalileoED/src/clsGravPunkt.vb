''' <summary>
''' Holds one point as string fields, which ClsGravPunktdatei.Read fills from the columns of a
''' point-file line.
''' </summary>
Public Class clsGravPunkt
    Public pkz As String
    Public ap As String
    Public pst As String
    Public lst As String
    Public breite As String
    Public laenge As String
    Public hst As String
    Public hoehe As String
    Public sst As String
    Public schwere As String
    Public gradiente As String
    Public dh As String
    Public name As String
End Class
