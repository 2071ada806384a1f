''' <summary>
''' Carries a trip's designation, device list and date, with the date setter storing either the
''' parsed date or a fixed fallback.
''' </summary>
Public Class clsGravFahrtUebergabe
    Public Property geraete As List(Of clsGravGerartUebergabe)
    Private Property _datum As String

    Public Property bezeichnung As String

    ''' <summary>
    ''' As in clsGravFahrt, a value IsDate rejects becomes 01.01.2000.
    ''' </summary>
    Public Property datum As String
        Get
            Return _datum
        End Get
        Set(value As String)
            If IsDate(value) Then
                ' The parsed Date is stored back as a string, so its format follows the current
                ' culture.
                _datum = CDate(value)
            Else
                _datum = "01.01.2000"
            End If
        End Set
    End Property
End Class
