' Reads and writes key-value settings in an INI file through the Windows GetPrivateProfileString
' and WritePrivateProfileString calls. The constructor fixes the file name and makes sure the
' folder and an empty file exist, so later calls have a target. Read and Write both use Dateipfad
' when no other file is given.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO

''' <summary>
''' Klasse zum Auslesen und Beschreibe der Ini
''' </summary>
Public Class ClsIniMF

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function GetPrivateProfileString(ByVal lpSection As String, ByVal lpSetting As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function WritePrivateProfileString(ByVal lpSection As String, ByVal lpSetting As String, ByVal lpValue As String, ByVal lpFileName As String) As Boolean
    End Function

    Public Sub New(ByVal myDateiname As String)

        Dateiname = myDateiname

        If Not File.Exists(Dateipfad) Then
            If Not Directory.Exists(Pfad) Then
                Directory.CreateDirectory(Pfad)
            End If
            Dim sw As New StreamWriter(Dateipfad)
            sw.Close()
        End If
    End Sub

    ''' <summary>
    ''' Settings live in the BelbeBex folder under the user's roaming application data.
    ''' </summary>
    Public ReadOnly Property Pfad As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BelbeBex")
        End Get
    End Property

    Public Property Dateiname As String

    Public ReadOnly Property Dateipfad As String
        Get
            Return Path.Combine(Pfad, Dateiname)
        End Get
    End Property

    ''' <summary>
    ''' Returns at most 99999 characters, and a missing key gives DefaultValue. Because IniFile is
    ''' ByRef, a caller's empty variable is set to Dateipfad.
    ''' </summary>
    Public Function Read(ByRef Section As String, ByRef key As String, Optional ByRef DefaultValue As String = "", Optional ByRef IniFile As String = "") As String
        Dim retVal As New StringBuilder(99999)
        If IniFile.Length = 0 Then IniFile = Dateipfad
        GetPrivateProfileString(Section, key, DefaultValue, retVal, retVal.Capacity, IniFile)
        Return retVal.ToString()
    End Function

    ''' <summary>
    ''' Returns the API's success flag. IniFile defaults the same way as in Read.
    ''' </summary>
    Public Function Write(ByRef Section As String, ByRef key As String, ByRef Value As String, Optional ByRef IniFile As String = "") As Boolean
        If IniFile.Length = 0 Then IniFile = Dateipfad
        Return WritePrivateProfileString(Section, key, Value, IniFile)
    End Function
End Class
