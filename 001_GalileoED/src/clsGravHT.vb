' Holds one correction block of a file: gravimeter type, number and date, a validity span from von
' to bis, three numeric texts and an ArrayList. The setters normalise input. Dates without the
' dd.mm.yyyy shape fall back to fixed limits, invalid numeric texts fall back to defaults, and typ
' is fixed. Korrektur in clsGravFahrt fills type, number and date before handing the block to
' GetBlock.
Imports System
Public Class clsGravHT

    'Einzelne Berichtigungsblöcke einer Datei

    Private _typ As String
    Private _nummer As String
    Private _datum As String
    Private _von As String
    Private _bis As String
    Private _mf As String
    Private _mg As String
    Private _dh As String
    Private _ht As ArrayList

    Public Property typ() As String
        Get
            Return _typ
        End Get
        Set(ByVal Value As String)
            ' Every assignment stores LCR whatever Value holds, so Init and callers passing
            ' another type still get LCR.
            _typ = "LCR"
        End Set
    End Property
    Public Property nummer() As String
        Get
            Return _nummer
        End Get
        Set(ByVal Value As String)
            _nummer = Value
        End Set
    End Property
    Public Property datum() As String
        Get
            Return _datum
        End Get
        Set(ByVal Value As String)
            _datum = Value
            ' Dates must be ten characters with dots at positions 2 and 5, as in dd.mm.yyyy, or
            ' the fallback 01.01.0001, the earliest date CDate reads, is stored.
            If Value.Length <> 10 OrElse Value.Substring(2, 1) <> "." OrElse Value.Substring(5, 1) <> "." Then _datum = "01.01.0001"
        End Set
    End Property
    Public Property von() As String
        Get
            Return _von
        End Get
        Set(ByVal Value As String)
            _von = Value
            ' An invalid start falls back to 01.01.0001, the earliest date CDate reads.
            If Value.Length <> 10 OrElse Value.Substring(2, 1) <> "." OrElse Value.Substring(5, 1) <> "." Then _von = "01.01.0001"
        End Set
    End Property
    Public Property bis() As String
        Get
            Return _bis
        End Get
        Set(ByVal Value As String)
            _bis = Value
            ' An invalid end falls back to 31.12.9999, the latest date a Date can hold.
            If Value.Length <> 10 OrElse Value.Substring(2, 1) <> "." OrElse Value.Substring(5, 1) <> "." Then _bis = "31.12.9999"
        End Set
    End Property
    Public Property mf() As String
        Get
            Return _mf
        End Get
        Set(ByVal Value As String)
            _mf = Value
            ' Empty and non-numeric text both end as 0.0, because IsNumeric is False for an empty
            ' string and the next line overwrites the 1.0. Numeric text is kept as typed.
            If Value.Length = 0 Then _mf = "1.0"
            If Not IsNumeric(Value) Then _mf = "0.0"
        End Set
    End Property
    Public Property mg() As String
        Get
            Return _mg
        End Get
        Set(ByVal Value As String)
            _mg = Value
            ' Same rule as mf: empty or non-numeric text ends as 0.0.
            If Value.Length = 0 Then _mg = "1.0"
            If Not IsNumeric(Value) Then _mg = "0.0"
        End Set
    End Property
    Public Property dh() As String
        Get
            Return _dh
        End Get
        Set(ByVal Value As String)
            _dh = Value
            ' Empty or non-numeric text becomes 0.0.
            If Value.Length = 0 Then _dh = "0.0"
            If Not IsNumeric(Value) Then _dh = "0.0"
        End Set
    End Property
    Public Property ht() As ArrayList
        Get
            Return _ht
        End Get
        Set(ByVal Value As ArrayList)
            _ht = Value
        End Set
    End Property

    Sub Init(ByVal strTyp As String)
        ' Goes through the typ setter, so strTyp itself is not kept.
        typ = strTyp
        'Legt fest, für welches gerät der Benutzer einen
        'Block anlegen möchte
    End Sub

End Class
