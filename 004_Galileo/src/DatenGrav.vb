Public Module DatenGrav

    ''' <summary>
    ''' Rule lines of the listings: 120 characters, the width of a report line.
    ''' </summary>
    Public Const TRENNZEILE As String = "========================================================================================================================"
    Public Const UNTERTRENNZEILE As String = "------------------------------------------------------------------------------------------------------------------------"

End Module
