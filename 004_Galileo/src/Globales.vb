''' <summary>
''' Creates three shared objects for the whole application; both settings objects are built with the
''' same file name, Galileo.ini.
''' </summary>
Public Module Globales


    Public Versionen As New ClsVersionen
    Public Ini As New ClsIni("Galileo.ini")
    Public IniMF As New ClsIniMF("Galileo.ini")

End Module
