''' <summary>
''' Pairs a point index with a time string.
''' </summary>
Public Class clsGravAblessungUebergabe
	Public Property indexP As String
	Public Property uhrzeitHMS As String
End Class
