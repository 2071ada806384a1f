''' <summary>
''' Holds one block that clsGravHTdatei.Read fills: typ, nummer, a validity range von to bis as
''' dd.mm.yyyy strings, mf, mg, dh, and ht, a list of "soll ist faktor" strings. The setters for
''' datum, von, bis, mf, mg and dh replace malformed input with a default, so badly formed dates or
''' numbers in the file fall back to fixed values. GetBlock matches typ and nummer and accepts the
''' block when datum lies between von and bis. These setters read Value.Length, so a Nothing value
''' throws.
''' </summary>
Public Class clsGravHT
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
            _typ = Value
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
            ' Only a 10-character value with dots at index 2 and 5, as in 18.01.1995, is kept;
            ' anything else becomes 01.01.0001, the earliest date CDate reads.
            If Value.Length <> 10 OrElse Value.Substring(2, 1) <> "." OrElse Value.Substring(5, 1) <> "." Then _datum = "01.01.0001"
        End Set
    End Property
    Public Property von() As String
        Get
            Return _von
        End Get
        Set(ByVal Value As String)
            _von = Value
            ' A malformed start falls back to the earliest date, so GetBlock treats the block as
            ' valid from the start.
            If Value.Length <> 10 OrElse Value.Substring(2, 1) <> "." OrElse Value.Substring(5, 1) <> "." Then _von = "01.01.0001"
        End Set
    End Property
    Public Property bis() As String
        Get
            Return _bis
        End Get
        Set(ByVal Value As String)
            _bis = Value
            ' A malformed end, such as "-" in the file, gives 31.12.9999, so the block stays valid
            ' with no end.
            If Value.Length <> 10 OrElse Value.Substring(2, 1) <> "." OrElse Value.Substring(5, 1) <> "." Then _bis = "31.12.9999"
        End Set
    End Property
    Public Property mf() As String
        Get
            Return _mf
        End Get
        Set(ByVal Value As String)
            _mf = Value
            ' Empty input gives the factor 1.0, other non-numeric input "0.0".
            If Value.Length = 0 Then _mf = "1.0"
            If Value.Length > 0 AndAlso Not IsNumeric(Value) Then _mf = "0.0"
        End Set
    End Property
    Public Property mg() As String
        Get
            Return _mg
        End Get
        Set(ByVal Value As String)
            _mg = Value
            ' Same defaults as mf.
            If Value.Length = 0 Then _mg = "1.0"
            If Value.Length > 0 AndAlso Not IsNumeric(Value) Then _mg = "0.0"
        End Set
    End Property
    Public Property dh() As String
        Get
            Return _dh
        End Get
        Set(ByVal Value As String)
            _dh = Value
            If Value.Length = 0 Then _dh = "0.0"
            ' Unlike mf and mg, empty and any other non-numeric input both give "0.0".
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
    Public Sub Init(ByVal s As String)
        typ = s
    End Sub
End Class
