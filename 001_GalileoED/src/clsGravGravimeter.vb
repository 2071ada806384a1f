Public Class clsGravGravimeter

    'Beschreibt ein Gravimeter genauer (Polynom, Baureihe etc)
    'Wird z.Zt. noch nicht benötigt...

    Public soll, ist As Integer
    ''' <summary>
    ''' Only faktor carries fractions; soll and ist are Integer.
    ''' </summary>
    Public faktor As Double

End Class
