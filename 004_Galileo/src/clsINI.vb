' Reads and writes key/value settings in an INI file in a fixed subfolder of the user's
' application-data folder, using the Windows profile-string functions from kernel32. The
' constructor sets the file name and creates the folder and an empty file if they are missing.
' Read and Write then use the path that Dateipfad builds from Pfad and Dateiname, unless the
' caller passes another file.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO

Public Class ClsIni
    '--- Deklaration der API-Funktionen um auf die Ini's zugreifen zu können
    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function GetPrivateProfileString(ByVal lpSection As String,
     ByVal lpSetting As String,
     ByVal lpDefault As String,
     ByVal lpReturnedString As StringBuilder,
     ByVal nSize As Integer,
     ByVal lpFileName As String) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function WritePrivateProfileString(ByVal lpSection As String,
     ByVal lpSetting As String,
     ByVal lpValue As String,
     ByVal lpFileName As String) As Boolean
    End Function
    ''' <summary>
    ''' Holds only the file name; the folder always comes from Pfad.
    ''' </summary>
    Private _Dateiname As String

    Public Sub New(ByVal myDateiname As String)

        Dateiname = myDateiname

        ' Creating the folder and an empty file here means later reads and writes find an existing
        ' file.
        If Not File.Exists(Dateipfad) Then
            If Not Directory.Exists(Pfad) Then Directory.CreateDirectory(Pfad)
            Dim _NewIni As New StreamWriter(Dateipfad)
            _NewIni.Close()
        End If

    End Sub

    Public ReadOnly Property Pfad As String
        Get
            ' Computed on every access, so it follows the current user's roaming application-data
            ' folder.
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DalsaNix Köln")
        End Get
    End Property

    Public Property Dateiname As String
        Get
            Return Me._Dateiname
        End Get
        Set(value As String)
            Me._Dateiname = value
        End Set
    End Property

    Public ReadOnly Property Dateipfad As String
        Get
            ' Changing Dateiname after construction moves later reads and writes to that file, but
            ' nothing here creates it.
            Return Path.Combine(Pfad, Dateiname)
        End Get
    End Property

    Public Function Read(ByRef Section As String, ByRef key As String, Optional ByRef DefaultValue As String = "",
    Optional ByRef IniFile As String = "") As String
        ' The 300-character buffer caps the result, so longer stored values come back truncated.
        Dim Wert As New StringBuilder(300)

        '--- Wenn kein "Dateipfad" (IniFile) Übergeben wird, wird
        '--- der Dateipfad dieser Instanz verwendet
        If IniFile.Length = 0 Then IniFile = Dateipfad

        '--- Aufruf der API-Funktion
        GetPrivateProfileString(Section, key, DefaultValue, Wert, Wert.Capacity, IniFile)

        ' Gives the stored value, or DefaultValue when the section or key is absent.
        Return Wert.ToString
    End Function

    ''' <summary>
    ''' True on success; on failure the Win32 error code is kept because SetLastError is set.
    ''' </summary>
    Public Function Write(ByRef Section As String, ByRef key As String, ByRef Value As String,
    Optional ByRef IniFile As String = "") As Boolean

        '--- Wenn kein "Dateipfad" (IniFile) Übergeben wird, wird
        '--- der Dateipfad dieser Instanz verwendet
        If IniFile.Length = 0 Then IniFile = Dateipfad

        '--- Aufruf der API-Funktion
        Return WritePrivateProfileString(Section, key, Value, IniFile)
    End Function
End Class
