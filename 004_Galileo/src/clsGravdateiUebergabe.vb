''' <summary>
''' Carries the list of survey runs as transfer data.
''' </summary>
Public Class clsGravdateiUebergabe
    Public Property fahrten As List(Of clsGravFahrtUebergabe)
End Class
