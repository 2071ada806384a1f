' Defines the XML-serializable root object that bundles settings with the gravity file and point
' transfer data. The constructor gives the text fields empty values and sets artAusgl to zero.
Imports System.Xml.Serialization

<XmlRoot("clsUebergabe")>
Public Class clsUebergabe

    Sub New()
        wmsAdresse = ""
        titel = ""
        artAusgl = 0
    End Sub

    Public Property variante As String
    Public Property wmsAdresse As String
    Public Property gravDatei As clsGravdateiUebergabe
    Public Property gravPunkte As clsGravPunktdateiUebergabe
    Public Property attribute As List(Of String)
    Public Property titel As String
    ''' <summary>
    ''' 0 = Keine, 1=Lot
    ''' </summary>
    Public Property artAusgl As Int32


End Class
