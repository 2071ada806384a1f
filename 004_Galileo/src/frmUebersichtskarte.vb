' Checks whether the WMS address is set and reachable, and asks the user whether to continue
' without the service if it is not. It then copies the loaded gravity file and point list into
' transfer objects and serializes them to daten.xml in the temp folder. Finally it starts
' GalileoUeb.exe from the application folder with that file as its argument. Callers must set
' Datei, Punkte, InitializeUebersichtskarte, artAusgl and WmsAdresse before the form loads,
' because Load reads them. After initialisation the form closes itself, so it acts only as a
' launcher.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Net
Imports System.Threading

Public Class frmUebersichtskarte
    'windows form hosting a wpf-usercontrol

    Public gCancellationTokenSource As CancellationTokenSource

    ''' <summary>
    ''' If Datei or Punkte is not set, the copy loops throw, and the catch in
    ''' InitializeUebersichtskarte reports an initialisation error.
    ''' </summary>
    Dim _gravPunkte As ClsGravPunktdatei
    Dim _gravDatei As clsGravdatei
    Dim _variante As String
    Dim _wmsAdresse As String
    Dim _artAusgl As Int32

    Public WriteOnly Property Datei() As clsGravdatei
        Set(value As clsGravdatei)
            _gravDatei = value
        End Set
    End Property

    Public WriteOnly Property artAusgl() As Int32
        Set(value As Int32)
            _artAusgl = value
        End Set
    End Property

    Public WriteOnly Property InitialisierungVariante() As String
        Set(value As String)
            _variante = value
        End Set
    End Property
    ''' <summary>
    ''' The caller can read this back after Load, because it is cleared to an empty string when the
    ''' user continues after a failed check.
    ''' </summary>
    Public Property WmsAdresse() As String
        Get
            Return _wmsAdresse
        End Get
        Set(ByVal value As String)
            _wmsAdresse = value
        End Set
    End Property

    Public WriteOnly Property Punkte() As ClsGravPunktdatei
        Set(ByVal value As ClsGravPunktdatei)
            _gravPunkte = value
        End Set
    End Property

    Private Sub frmUebersichtskarte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In VB, Nothing also compares equal to an empty string here, so an unset address counts
        ' as no WMS service.
        If _wmsAdresse = "" Then
            Dim antwort As DialogResult
            antwort = MessageBox.Show("Möchten Sie ohne WMS-Dienst fortfahren?", "Hinweis", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If antwort = DialogResult.Yes Then
                'Selbst zugefügt
                InitializeUebersichtskarte(_variante)
            ElseIf antwort = DialogResult.No Then
                Me.Close()
            End If
        Else
            'Check Network Presence
            If CheckWmsAvailability(sender, e) = True Then
                InitializeUebersichtskarte(_variante)
            Else
                Dim antwort As DialogResult
                antwort = MessageBox.Show("Möchten Sie ohne WMS-Dienst fortfahren?", "Hinweis", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If antwort = DialogResult.Yes Then
                    'Selbst zugefügt
                    _wmsAdresse = ""
                    InitializeUebersichtskarte(_variante)
                ElseIf antwort = DialogResult.No Then
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the request succeeds. On any exception it offers Retry or Cancel, and each
    ''' Retry calls this function again until a request succeeds or the user cancels.
    ''' </summary>
    Private Function CheckWmsAvailability(sender As Object, e As EventArgs) As Boolean


        Dim result As Boolean = True

        Try

            ' Closed at once, so the connection is given back for the next check.
            WebRequest.Create(_wmsAdresse).GetResponse().Close()

        Catch ex As Exception

            Dim meldung As Integer = MsgBox("WMS-Dienste sind momentan nicht verfügbar.", MsgBoxStyle.RetryCancel,
                                     "Fehlende WMS-Dienste")
            If meldung = vbRetry Then
                result = CheckWmsAvailability(sender, e)
            ElseIf meldung = vbCancel Then
                result = False
            End If


        End Try

        Return result

    End Function


    Private Sub InitializeUebersichtskarte(ByVal variante As String)

        ' The form stays minimized and disabled while the transfer file is built, since it never
        ' shows a map itself.
        Me.WindowState = FormWindowState.Minimized

        Try


            Cursor.Current = Cursors.WaitCursor
            Me.Enabled = False

            Dim dateiübergabe As clsUebergabe = New clsUebergabe
            dateiübergabe.attribute = PrepareAttributes()

            ''Hier wird ein Übergabeobjekt aus den geforderten Objekten gebildet

            Dim gravDateiÜ As New clsGravdateiUebergabe
            ' Each child object is added to its parent list before its own list is filled. This
            ' works because the lists hold references.
            gravDateiÜ.fahrten = New List(Of clsGravFahrtUebergabe)
            For Each fahrt As clsGravFahrt In _gravDatei.colFah
                Dim fahrtÜ As clsGravFahrtUebergabe = New clsGravFahrtUebergabe
                fahrtÜ.bezeichnung = fahrt.bezeichnung
                fahrtÜ.datum = fahrt.datum

                gravDateiÜ.fahrten.Add(fahrtÜ)

                fahrtÜ.geraete = New List(Of clsGravGerartUebergabe)
                ' Only these fields are copied: trip name and date, device name, and measurement
                ' and reading index, status and time. Other data of the source objects does not
                ' reach the XML.
                For Each gerät As clsGravGerät In fahrt.colGeräte
                    Dim gerätÜ As New clsGravGerartUebergabe
                    gerätÜ.bezeichnung = gerät.bezeichnung
                    fahrtÜ.geraete.Add(gerätÜ)

                    gerätÜ.messungen = New List(Of clsGravMessungUebergabe)
                    For Each messung As clsGravMessung In gerät.colMessungen
                        Dim messungÜ As New clsGravMessungUebergabe
                        messungÜ.indexP = messung.indexP
                        messungÜ.status = messung.status
                        gerätÜ.messungen.Add(messungÜ)

                        messungÜ.ablessungen = New List(Of clsGravAblessungUebergabe)
                        For Each ablesung As ClsGravAblesung In messung.colAblesungen
                            Dim ablesungÜ As New clsGravAblessungUebergabe
                            ablesungÜ.indexP = ablesung.indexP
                            ablesungÜ.uhrzeitHMS = ablesung.UhrzeitHMS
                            messungÜ.ablessungen.Add(ablesungÜ)
                        Next
                    Next
                Next
            Next


            Dim gravPunkteÜ As New clsGravPunktdateiUebergabe

            gravPunkteÜ.punkte = New List(Of clsGravPunkt)
            ' Points are put into the list as the same objects rather than copies, so they are
            ' serialized with all their fields.
            For Each oPunkt As clsGravPunkt In _gravPunkte.colGravPunkte
                gravPunkteÜ.punkte.Add(oPunkt)
            Next

            dateiübergabe.gravDatei = gravDateiÜ
            dateiübergabe.gravPunkte = gravPunkteÜ
            dateiübergabe.wmsAdresse = _wmsAdresse


            dateiübergabe.variante = variante
            dateiübergabe.attribute = PrepareAttributes()
            ' This is the form's design name, not its caption text.
            dateiübergabe.titel = Me.Name

            dateiübergabe.artAusgl = Me._artAusgl

            Dim serialisierer As XmlSerializer = New XmlSerializer(GetType(clsUebergabe))
            ' GetTempPath ends with a directory separator, so plain concatenation gives a valid
            ' path. Each run overwrites the previous file.
            Dim dateiname As String = System.IO.Path.GetTempPath & "daten.xml"
            ' The Using block flushes and closes the file before GalileoUeb is started and reads
            ' it.
            Using writer As StreamWriter = New StreamWriter(dateiname)
                serialisierer.Serialize(writer, dateiübergabe)
            End Using

            Dim filename As String
            ' Quotes keep a temp path that contains spaces together as a single command-line
            ' argument.
            filename = String.Format("""{0}""", dateiname)

            ChDir(IO.Path.GetDirectoryName(Application.ExecutablePath))
            Dim pfadGalileoUeb As String = IO.Path.GetDirectoryName(Application.ExecutablePath)

            pfadGalileoUeb = IO.Path.Combine(pfadGalileoUeb, "GalileoUeb", "GalileoUeb.exe")
            If File.Exists(pfadGalileoUeb) Then
                ' Process.Start does not wait, so this form closes while GalileoUeb is still
                ' running.
                Call Process.Start(pfadGalileoUeb, filename)
            Else
                MessageBox.Show("Datei GalileoUeb.EXE im Verzeichnis der Anwendung nicht gefunden")
            End If

            Me.Enabled = True
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any failure while copying, serializing or starting the process ends here with a
            ' generic message, and the exception details are not shown.
            MsgBox("Es ist ein Fehler beim initialisieren der Karte aufgetreten.", MsgBoxStyle.Exclamation, "Fehler bei Initialisierung")

        End Try

        ' This runs after both success and failure, which also makes resetting Enabled and the
        ' cursor on the error path unnecessary.
        Me.Close()

    End Sub

    ''' <summary>
    ''' A new list of the three attribute names is built on each call.
    ''' </summary>
    Private Function PrepareAttributes() As List(Of String)
        Dim lattributes As New List(Of String)

        lattributes.Add("PKZ")
        lattributes.Add("Name")
        lattributes.Add("Schwerewertklaffung")

        Return lattributes

    End Function

End Class
