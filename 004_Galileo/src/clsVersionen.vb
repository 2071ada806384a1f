' Supplies version strings for the running program and checks a version file, downloaded as XML,
' for a newer release. The fields are filled at construction. LeseInfos downloads and parses the
' file into NeuesteVersion, Webseite and Kommentar, and the Webseite getter calls it while the
' address still has its initial value. UpdateCheck reads the file only while NeuesteVersion is
' Nothing, then compares it with the running version and offers to open the site.
' AufNeueVersionPrüfenMenu wraps that check with success and failure messages.
Imports System.Xml
Imports System.Net

Public Class ClsVersionen
	Private _BitProgramm As String = If(Environment.Is64BitProcess, "64", "32")
	Private _VersionsinfoOhneKlammer As String = My.Application.Info.Version.ToString & If(IsDebug(), " Debug", " Release") & If(IsExecutedInIDE(), "IDE, ", ", ") & BitProgramm & " bit"
	Private _Versionsnummer As String = My.Application.Info.Version.ToString
	''' <summary>
	''' Initializers run in declaration order, so the fields read here must stay declared above this
	''' one.
	''' </summary>
	Private _Versionsinfo As String = "(" & VersionsinfoOhneKlammer & ")"
	Private _Webseite As String = "https://www.surveyagency.example"
	Private _NeuesteVersion As Version
	Private _Kommentar As String

	ReadOnly Property BitProgramm As String
		Get
			Return _BitProgramm
		End Get
	End Property

	ReadOnly Property VersionsinfoOhneKlammer As String
		Get
			Return _VersionsinfoOhneKlammer
		End Get
	End Property

	ReadOnly Property Versionsnummer As String
		Get
			Return _Versionsnummer
		End Get
	End Property

	ReadOnly Property Versionsinfo As String
		Get
			Return _Versionsinfo
		End Get
	End Property

	Property Webseite As String
		Get
			' While the initial address remains, each read triggers a download, including when the
			' file carries no url.
			If _Webseite = "https://www.surveyagency.example" Then
				LeseInfos()
			End If
			Return _Webseite
		End Get
		Set(value As String)
			' Empty strings are ignored, so the previous address is kept.
			If value.Length > 0 Then
				_Webseite = value
			End If
		End Set
	End Property

	Property NeuesteVersion As Version
		Get
			Return _NeuesteVersion
		End Get
		Set(value As Version)
			_NeuesteVersion = value
		End Set
	End Property

	Property Kommentar As String
		Get
			Return _Kommentar
		End Get
		Set(value As String)
			_Kommentar = value
		End Set
	End Property

	Function IsExecutedInIDE() As Boolean
		Return Debugger.IsAttached
	End Function

	Function IsDebug() As Boolean
#If DEBUG Then
		Return True
#End If
		Return False
	End Function

	Function IsLANNEZO() As Boolean
		' ToUpper makes the machine-name match case-insensitive.
		If Environment.MachineName.ToUpper.Contains("LANNEZO") Then
			Return True
		Else
			Return False
		End If
	End Function

	Function LeseInfos(Optional ByRef FehlerTxt As String = "") As Boolean
		Dim wc As New WebClient
		Dim reVersionsdateiStr As String
		Dim reElementStr As String
		Dim reDoc As New XmlDocument

		Try
			reVersionsdateiStr = wc.DownloadString("https://updates.surveyagency.example/versionen/versionen.xml")

			If reVersionsdateiStr.Length = 0 Then
				FehlerTxt = "Möglicherweise haben Sie keine Internetverbindung."
				Return False
			End If

			reDoc.LoadXml(reVersionsdateiStr)

			' The upper-cased entry-assembly name selects the program's element, as in
			' /versionen/NAME/version.
			Dim programmName As String = Reflection.Assembly.GetEntryAssembly.GetName.Name.ToUpper

			' A missing node makes SelectSingleNode return Nothing and InnerText throw, which ends
			' in the general Catch below.
			reElementStr = reDoc.DocumentElement.SelectSingleNode("/versionen/" & programmName & "/version").InnerText.Trim

			If reElementStr.Length = 0 Then
				FehlerTxt = "XML-Fehler: Die Informationen konnten nicht gelesen werden."
				Return False
			End If

			' The property is passed ByRef, so TryParse writes into NeuesteVersion, and on failure
			' it is set to Nothing.
			If Version.TryParse(reElementStr, NeuesteVersion) = False Then
				FehlerTxt = "XML-Fehler: Die Versionsnummer ist ungültig."
				Return False
			End If

			reElementStr = reDoc.DocumentElement.SelectSingleNode("/versionen/" & programmName & "/url").InnerText.Trim
			If reElementStr.Length > 0 Then
				Webseite = reElementStr
			End If

			Kommentar = reDoc.DocumentElement.SelectSingleNode("/versionen/" & programmName & "/kommentar").InnerText.Trim

		Catch ex As WebException
			FehlerTxt = "Offensichtlich haben Sie keine Internetverbindung: " & vbNewLine & ex.Message
			Return False
		Catch ex As Exception
			FehlerTxt = "Möglicherweise ist die XML-Struktur ungültig."
			' A version read before the failing node is dropped, so the next check reads the file again.
			NeuesteVersion = Nothing
			Return False
		End Try

		Return True
	End Function

	Function UpdateCheck(Optional ByRef FehlerTxt As String = "") As Boolean
		' Once a version has been read, later calls reuse it without downloading again.
		If NeuesteVersion Is Nothing AndAlso Not LeseInfos(FehlerTxt) Then Return False

		If NeuesteVersion > My.Application.Info.Version Then
			Dim meldung = "Es ist eine neuere Programmversion verfügbar: " & NeuesteVersion.ToString & vbNewLine

			' The value "none" suppresses the question and leaves a single OK button.
			If Not Webseite = "none" Then meldung &= "Möchten Sie jetzt die Webseite besuchen um das Programm zu aktualisieren?"

			meldung &= If(Kommentar.Length > 0, vbNewLine & vbNewLine & Kommentar, Nothing)

			If MessageBox.Show(meldung, Application.ProductName & " " & My.Application.Info.Version.ToString, If(Webseite = "none", MessageBoxButtons.OK, MessageBoxButtons.OKCancel), MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK AndAlso Not Webseite = "none" Then
				Dim zielUri As Uri = Nothing
				' Only absolute http or https addresses are started.
				If Uri.TryCreate(Webseite, UriKind.Absolute, zielUri) AndAlso (zielUri.Scheme = Uri.UriSchemeHttp OrElse zielUri.Scheme = Uri.UriSchemeHttps) Then
					Process.Start(Webseite)
				End If
			End If
		End If
		Return True
	End Function

	Sub AufNeueVersionPrüfenMenu()
		Dim fehlerTxt As String = ""

		If UpdateCheck(fehlerTxt) Then
			' After a successful check NeuesteVersion is set, so this reports the case where no
			' newer version exists.
			If NeuesteVersion <= My.Application.Info.Version Then
				MessageBox.Show("Sie benutzen bereits die neueste Version!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Else
			MessageBox.Show("Die Prüfung konnte nicht durchgeführt werden." & vbNewLine & vbNewLine & fehlerTxt, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub
End Class
