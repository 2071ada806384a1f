''' <summary>
''' Holds one gravimeter of a survey run: its name, type, drift-polynomial and level settings, and a
''' 1-based Collection of clsGravMessung measurements that AddMes, DelMes and DelAllMes maintain.
''' </summary>
Public Class clsGravGerät
    Public indexF As String
    Public bezeichnung As String
    Public typ As String
    Public polynom As String
    Public colMessungen As New Collection
    Public nMessungen As Long
    Public anfZeit As Double
    Public mPolynom As Long
    Public driftpolynom As Integer
    Public niveau As Double
    Public mfNiveau As Double
    Public npolynom(4) As Double
    Public mfPolynom(4) As Double
    Public hoehenbezug As String
    Public gravimetermassstab As String

    ''' <summary>
    ''' Uses the name for both indexF and bezeichnung, defaults the type to LCR and stores polynom 1
    ''' as text.
    ''' </summary>
    Public Sub Init(na As String, n As Integer)
        indexF = na
        bezeichnung = na
        typ = "LCR"
        polynom = 1
    End Sub
    Public Sub AddMes()
        Dim newMes As New clsGravMessung
        ' The new measurement gets this device's name and the count before adding, then is
        ' appended at the end.
        newMes.Init(bezeichnung, colMessungen.Count)
        colMessungen.Add(newMes)
    End Sub
    Public Sub DelMes(n As Integer)

        ' Indices outside 1..Count are ignored.
        If colMessungen.Count >= n And n > 0 Then colMessungen.Remove(n)

    End Sub
    Public Sub DelAllMes()
        colMessungen.Clear()
    End Sub
End Class
