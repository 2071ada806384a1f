''' <summary>
''' Carries a device name and its measurement list as transfer data.
''' </summary>
Public Class clsGravGerartUebergabe
    Public Property bezeichnung As String
    Public Property messungen As List(Of clsGravMessungUebergabe)
End Class
