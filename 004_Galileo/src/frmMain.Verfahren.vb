' Loads and saves a processing setup as a text file of key=value lines under a "[Galileo]" header,
' mapping each key onto a text box, check box or option button of the main form. VerfahrenRead
' fills the controls and then calls DateienEinlesen, reporting the errors gathered in colFehler,
' while VerfahrenSave writes the same keys back from the controls. VerfahrenAktuell records the
' current setup path, moves it to the top of a ten-slot recent-files menu and stores that menu
' through Ini, which RecentRead loads again. Browse buttons fill path boxes through the shared
' diaOpen dialog, and small menu handlers open the info dialog, the web page, the version check or
' an external editor.
Imports System.IO

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	Private Sub CmdBrowseNachweisdatei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowseNachweisdatei.Click
		' The dialog is shared by all browse buttons, so each one sets its own wildcard in the
		' name box first; on Cancel the text box keeps its value.
		diaOpen.FileName = "*.txt"
		If diaOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
			txtNachweisdatei.Text = diaOpen.FileName
		End If
	End Sub

	Private Sub CmdBrowseGrafikdatei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowseGrafikdatei1.Click
		diaOpen.FileName = "*.gis"
		If diaOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
			txtGrafikdatei1.Text = diaOpen.FileName
		End If
	End Sub

	''' <summary>
	''' Only txtGrafikdatei1 is written by VerfahrenSave and filled by VerfahrenRead, so the path
	''' picked here lasts only for the session.
	''' </summary>
	Private Sub CmdBrowseGrafikdatei2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowseGrafikdatei2.Click
		diaOpen.FileName = "*.gis"
		If diaOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
			txtGrafikdatei2.Text = diaOpen.FileName
		End If
	End Sub

	''' <summary>
	''' Every line after the header is tested against every key prefix in turn with no Else, so a
	''' key absent from the file leaves its control as it was, and a key that appears twice ends
	''' with the later value. A missing file shows a message and returns before any control is
	''' touched or DateienEinlesen runs.
	''' </summary>
	Private Sub VerfahrenRead(ByVal verfahrensdatei As String)
		'Auswertung Einlesen
		Dim strZeile As String
		Dim strWert As String = ""
		Dim blnStart As Boolean = False
		Dim strFehlerText As String
		If File.Exists(verfahrensdatei) = False Then
			MsgBox("Datei " & verfahrensdatei & " nicht gefunden. Abbruch.")
			Exit Sub
		End If
		Using leser As StreamReader = File.OpenText(verfahrensdatei)
			Do
				strZeile = leser.ReadLine
				' ReadLine gives Nothing at end of file, which skips the body here and also ends
				' the loop.
				If strZeile IsNot Nothing = True Then
					If strZeile IsNot "" = True Then
						' Lines before the header are ignored. Once the header is seen, blnStart
						' stays set for the rest of the file, so any later line with a known key
						' is applied.
						If strZeile.Length > 8 And strZeile = "[Galileo]" Then blnStart = True
						If blnStart = True Then
							' ">=" lets a key with an empty value, such as "Datei Messdaten=",
							' match too, so the text box is emptied rather than keeping what it
							' held before the file was read. The same holds for the text keys below.
							If strZeile.Length >= 16 AndAlso strZeile.Substring(0, 16) = "Datei Messdaten=" Then txtMessdatendatei.Text = strZeile.Substring(16, strZeile.Length - 16)
							If strZeile.Length >= 17 AndAlso strZeile.Substring(0, 17) = "Datei Punktdaten=" Then txtPunktdatendatei.Text = strZeile.Substring(17, strZeile.Length - 17)
							If strZeile.Length >= 22 AndAlso strZeile.Substring(0, 22) = "Datei Gravimeterdaten=" Then txtGeraetedatendatei.Text = strZeile.Substring(22, strZeile.Length - 22)
							If strZeile.Length >= 16 AndAlso strZeile.Substring(0, 16) = "Datei Protokoll=" Then txtErgebnisdatei.Text = strZeile.Substring(16, strZeile.Length - 16)
							If strZeile.Length >= 15 AndAlso strZeile.Substring(0, 15) = "Datei Nachweis=" Then txtNachweisdatei.Text = strZeile.Substring(15, strZeile.Length - 15)
							If strZeile.Length >= 13 AndAlso strZeile.Substring(0, 13) = "Datei Grafik=" Then txtGrafikdatei1.Text = strZeile.Substring(13, strZeile.Length - 13)
							If strZeile.Length >= 14 AndAlso strZeile.Substring(0, 14) = "Arbeitsnummer=" Then txtArbeitsnummer.Text = strZeile.Substring(14, strZeile.Length - 14)
							If strZeile.Length >= 12 AndAlso strZeile.Substring(0, 12) = "Arbeitsname=" Then txtArbeitsname.Text = strZeile.Substring(12, strZeile.Length - 12)
							If strZeile.Length >= 8 AndAlso strZeile.Substring(0, 8) = "Ordnung=" Then txtOrdnung.Text = strZeile.Substring(8, strZeile.Length - 8)
							' Example: "SST=12,5" has length 8, passes the test and Substring(4,
							' 4) puts "12,5" into txtSST.
							If strZeile.Length >= 4 AndAlso strZeile.Substring(0, 4) = "SST=" Then txtSST.Text = strZeile.Substring(4, strZeile.Length - 4)
							If strZeile.Length >= 4 AndAlso strZeile.Substring(0, 4) = "HST=" Then txtHST.Text = strZeile.Substring(4, strZeile.Length - 4)
							If strZeile.Length >= 18 AndAlso strZeile.Substring(0, 18) = "Genauigkeitsstufe=" Then txtStufe.Text = strZeile.Substring(18, strZeile.Length - 18)

							' Boolean keys use ">" rather than ">=", so a key with an empty value
							' leaves its check box unchanged. A value of "1" or "True" checks it,
							' and any other text, such as the "False" that VerfahrenSave writes,
							' clears it.
							If strZeile.Length > 23 AndAlso strZeile.Substring(0, 23) = "Korrektur Aufstellhöhe=" Then
								strWert = strZeile.Substring(23, strZeile.Length - 23)
								If strWert = "1" Or strWert = "True" Then
									chkKorrHoehe.Checked = True
								Else
									chkKorrHoehe.Checked = False
								End If
							End If

							If strZeile.Length > 20 AndAlso strZeile.Substring(0, 20) = "Korrektur Luftdruck=" Then
								strWert = strZeile.Substring(20, strZeile.Length - 20)
								If strWert = "1" Or strWert = "True" Then
									chkKorrLuftdruck.Checked = True
								Else
									chkKorrLuftdruck.Checked = False
								End If
							End If

							If strZeile.Length > 19 AndAlso strZeile.Substring(0, 19) = "Korrektur Gezeiten=" Then
								strWert = strZeile.Substring(19, strZeile.Length - 19)
								If strWert = "1" Or strWert = "True" Then
									chkKorrGezeiten.Checked = True
								Else
									chkKorrGezeiten.Checked = False
								End If
							End If

							If strZeile.Length > 24 AndAlso strZeile.Substring(0, 24) = "Auswertung Ausgleichung=" Then
								strWert = strZeile.Substring(24, strZeile.Length - 24)
								If strWert = "1" Or strWert = "True" Then
									chkAusgleichung.Checked = True
								Else
									chkAusgleichung.Checked = False
								End If
							End If

							' Both the Fest and the Frei key set both option buttons, so whichever
							' is read last decides. VerfahrenSave writes Fest before Frei, so
							' Frei=False after Fest=True leaves Fest checked.
							If strZeile.Length > 29 Then
								If strZeile.Substring(0, 29) = "Auswertung Ausgleichung Fest=" Then
									strWert = strZeile.Substring(29, strZeile.Length - 29)
									If strWert = "1" Or strWert = "True" Then
										optAusgleichungFest.Checked = True
										optAusgleichungFrei.Checked = False
									Else
										optAusgleichungFest.Checked = False
										optAusgleichungFrei.Checked = True
									End If
								End If
							End If
							If strZeile.Length > 29 AndAlso strZeile.Substring(0, 29) = "Auswertung Ausgleichung Frei=" Then
								strWert = strZeile.Substring(29, strZeile.Length - 29)
								If strWert = "1" Or strWert = "True" Then
									optAusgleichungFrei.Checked = True
									optAusgleichungFest.Checked = False
								Else
									optAusgleichungFrei.Checked = False
									optAusgleichungFest.Checked = True
								End If
							End If

							' Unlike the Boolean keys this uses ">=", so an empty value clears the
							' box. Setting Text raises TxtmfvdA_TextChanged, which turns any dots
							' in the read value into commas.
							If strZeile.Length >= 18 AndAlso strZeile.Substring(0, 18) = "Auswertung mf vdA=" Then
								txtmfvdA.Text = strZeile.Substring(18, strZeile.Length - 18)
							End If

							' This key and "Auswertung Ausgleichung Drift=" both drive
							' chkKorrDrift. VerfahrenSave writes only the second one, and when
							' both occur the later line wins.
							If strZeile.Length > 17 AndAlso strZeile.Substring(0, 17) = "Auswertung Drift=" Then
								strWert = strZeile.Substring(17, strZeile.Length - 17)
								If strWert = "1" Or strWert = "True" Then
									chkKorrDrift.Checked = True
								Else
									chkKorrDrift.Checked = False
								End If
							End If

							If strZeile.Length > 30 AndAlso strZeile.Substring(0, 30) = "Auswertung Ausgleichung Drift=" Then
								strWert = strZeile.Substring(30, strZeile.Length - 30)
								If strWert = "1" Or strWert = "True" Then
									chkKorrDrift.Checked = True
								Else
									chkKorrDrift.Checked = False
								End If
							End If

							' The 32-character prefix ends in "=", so the "Maßstab Arbeit=" and
							' "Maßstab Gravimeter=" lines that VerfahrenSave writes do not match
							' here and are not read back.
							If strZeile.Length > 32 AndAlso strZeile.Substring(0, 32) = "Auswertung Ausgleichung Maßstab=" Then
								strWert = strZeile.Substring(32, strZeile.Length - 32)
								If strWert = "1" Or strWert = "True" Then
									chkKorrMassstab.Checked = True
								Else
									chkKorrMassstab.Checked = False
								End If
							End If
						End If
					End If
				End If
			Loop Until strZeile Is Nothing
		End Using

		' Whether the message appears depends on colFehler's count, not on the returned text, so
		' the text is shown only when colFehler holds entries after the read.
		strFehlerText = DateienEinlesen()
		If colFehler.Count > 0 Then
			MsgBox(strFehlerText, MsgBoxStyle.Critical, "Auswertung")
		End If
	End Sub

	''' <summary>
	''' The StreamWriter creates or overwrites the file. Check box states are concatenated as "True"
	''' or "False", which VerfahrenRead accepts. The Datum line and the two closing Maßstab lines
	''' are written but not interpreted by VerfahrenRead.
	''' </summary>
	Private Sub VerfahrenSave(ByVal verfahrensdatei As String)
		'Verfahren speichern
		Using schreiber As StreamWriter = New StreamWriter(verfahrensdatei)
			schreiber.WriteLine("[Galileo]")
			schreiber.WriteLine("Datum=" & Now)
			schreiber.WriteLine("Datei Messdaten=" & txtMessdatendatei.Text)
			schreiber.WriteLine("Datei Punktdaten=" & txtPunktdatendatei.Text)
			schreiber.WriteLine("Datei Gravimeterdaten=" & txtGeraetedatendatei.Text)
			schreiber.WriteLine("Datei Protokoll=" & txtErgebnisdatei.Text)
			schreiber.WriteLine("Datei Nachweis=" & txtNachweisdatei.Text)
			schreiber.WriteLine("Datei Grafik=" & txtGrafikdatei1.Text)
			schreiber.WriteLine("Arbeitsnummer=" & txtArbeitsnummer.Text)
			schreiber.WriteLine("Arbeitsname=" & txtArbeitsname.Text)
			schreiber.WriteLine("Ordnung=" & txtOrdnung.Text)
			schreiber.WriteLine("SST=" & txtSST.Text)
			schreiber.WriteLine("HST=" & txtHST.Text)
			schreiber.WriteLine("Genauigkeitsstufe=" & txtStufe.Text)
			schreiber.WriteLine("Korrektur Aufstellhöhe=" & chkKorrHoehe.Checked)
			schreiber.WriteLine("Korrektur Luftdruck=" & chkKorrLuftdruck.Checked)
			schreiber.WriteLine("Korrektur Gezeiten=" & chkKorrGezeiten.Checked)
			schreiber.WriteLine("Auswertung Ausgleichung=" & chkAusgleichung.Checked)
			schreiber.WriteLine("Auswertung Ausgleichung Fest=" & optAusgleichungFest.Checked)
			schreiber.WriteLine("Auswertung Ausgleichung Frei=" & optAusgleichungFrei.Checked)
			schreiber.WriteLine("Auswertung mf vdA=" & txtmfvdA.Text)
			schreiber.WriteLine("Auswertung Ausgleichung Drift=" & chkKorrDrift.Checked)
			schreiber.WriteLine("Auswertung Ausgleichung Maßstab=" & chkKorrMassstab.Checked)
			schreiber.WriteLine("Auswertung Ausgleichung Maßstab Arbeit=True")
			schreiber.WriteLine("Auswertung Ausgleichung Maßstab Gravimeter=False")
		End Using
	End Sub

	''' <summary>
	''' The ten menu texts are copied into a list, the first entry equal to the path is removed, and
	''' the path is inserted at the front. Only items 0 to 9 are written back. Example: with A to J
	''' listed, opening C gives C, A, B, D to J. Opening a new file K gives eleven entries, K and A
	''' to J, so J is dropped.
	''' </summary>
	Private Sub VerfahrenAktuell(ByVal verfahrensdatei As String)
		Dim colVerfahrensdateien As New ArrayList
		glbVerfahrensdatei = verfahrensdatei
		Me.Text = "Galileo - " & glbVerfahrensdatei
		colVerfahrensdateien.Add(mVerfahren0.Text)
		colVerfahrensdateien.Add(mVerfahren1.Text)
		colVerfahrensdateien.Add(mVerfahren2.Text)
		colVerfahrensdateien.Add(mVerfahren3.Text)
		colVerfahrensdateien.Add(mVerfahren4.Text)
		colVerfahrensdateien.Add(mVerfahren5.Text)
		colVerfahrensdateien.Add(mVerfahren6.Text)
		colVerfahrensdateien.Add(mVerfahren7.Text)
		colVerfahrensdateien.Add(mVerfahren8.Text)
		colVerfahrensdateien.Add(mVerfahren9.Text)
		colVerfahrensdateien.Remove(verfahrensdatei)
		colVerfahrensdateien.Insert(0, verfahrensdatei)
		mVerfahren0.Text = colVerfahrensdateien.Item(0)
		mVerfahren1.Text = colVerfahrensdateien.Item(1)
		mVerfahren2.Text = colVerfahrensdateien.Item(2)
		mVerfahren3.Text = colVerfahrensdateien.Item(3)
		mVerfahren4.Text = colVerfahrensdateien.Item(4)
		mVerfahren5.Text = colVerfahrensdateien.Item(5)
		mVerfahren6.Text = colVerfahrensdateien.Item(6)
		mVerfahren7.Text = colVerfahrensdateien.Item(7)
		mVerfahren8.Text = colVerfahrensdateien.Item(8)
		mVerfahren9.Text = colVerfahrensdateien.Item(9)
		' Items are only ever made visible here and never hidden, so an entry shown once stays
		' shown.
		If mVerfahren0.Text.Length > 0 Then mVerfahren0.Visible = True
		If mVerfahren1.Text.Length > 0 Then mVerfahren1.Visible = True
		If mVerfahren2.Text.Length > 0 Then mVerfahren2.Visible = True
		If mVerfahren3.Text.Length > 0 Then mVerfahren3.Visible = True
		If mVerfahren4.Text.Length > 0 Then mVerfahren4.Visible = True
		If mVerfahren5.Text.Length > 0 Then mVerfahren5.Visible = True
		If mVerfahren6.Text.Length > 0 Then mVerfahren6.Visible = True
		If mVerfahren7.Text.Length > 0 Then mVerfahren7.Visible = True
		If mVerfahren8.Text.Length > 0 Then mVerfahren8.Visible = True
		If mVerfahren9.Text.Length > 0 Then mVerfahren9.Visible = True
		' The reordered list is stored right away, so it survives a restart without any later
		' save.
		RecentSave()
	End Sub

	''' <summary>
	''' Loads the keys "0" to "9" of the "RecentFiles" section with an empty default, so a missing
	''' key leaves its menu item with empty text, and that item is not made visible.
	''' </summary>
	Private Sub RecentRead()
		mVerfahren0.Text = Ini.Read("RecentFiles", "0", "", "")
		mVerfahren1.Text = Ini.Read("RecentFiles", "1", "", "")
		mVerfahren2.Text = Ini.Read("RecentFiles", "2", "", "")
		mVerfahren3.Text = Ini.Read("RecentFiles", "3", "", "")
		mVerfahren4.Text = Ini.Read("RecentFiles", "4", "", "")
		mVerfahren5.Text = Ini.Read("RecentFiles", "5", "", "")
		mVerfahren6.Text = Ini.Read("RecentFiles", "6", "", "")
		mVerfahren7.Text = Ini.Read("RecentFiles", "7", "", "")
		mVerfahren8.Text = Ini.Read("RecentFiles", "8", "", "")
		mVerfahren9.Text = Ini.Read("RecentFiles", "9", "", "")
		If mVerfahren0.Text.Length > 0 Then mVerfahren0.Visible = True
		If mVerfahren1.Text.Length > 0 Then mVerfahren1.Visible = True
		If mVerfahren2.Text.Length > 0 Then mVerfahren2.Visible = True
		If mVerfahren3.Text.Length > 0 Then mVerfahren3.Visible = True
		If mVerfahren4.Text.Length > 0 Then mVerfahren4.Visible = True
		If mVerfahren5.Text.Length > 0 Then mVerfahren5.Visible = True
		If mVerfahren6.Text.Length > 0 Then mVerfahren6.Visible = True
		If mVerfahren7.Text.Length > 0 Then mVerfahren7.Visible = True
		If mVerfahren8.Text.Length > 0 Then mVerfahren8.Visible = True
		If mVerfahren9.Text.Length > 0 Then mVerfahren9.Visible = True
	End Sub

	''' <summary>
	''' Empty entries are skipped, so their stored key keeps whatever it held before rather than
	''' being cleared.
	''' </summary>
	Private Sub RecentSave()
		If mVerfahren0.Text.Length > 0 Then Ini.Write("RecentFiles", 0, mVerfahren0.Text, "")
		If mVerfahren1.Text.Length > 0 Then Ini.Write("RecentFiles", 1, mVerfahren1.Text, "")
		If mVerfahren2.Text.Length > 0 Then Ini.Write("RecentFiles", 2, mVerfahren2.Text, "")
		If mVerfahren3.Text.Length > 0 Then Ini.Write("RecentFiles", 3, mVerfahren3.Text, "")
		If mVerfahren4.Text.Length > 0 Then Ini.Write("RecentFiles", 4, mVerfahren4.Text, "")
		If mVerfahren5.Text.Length > 0 Then Ini.Write("RecentFiles", 5, mVerfahren5.Text, "")
		If mVerfahren6.Text.Length > 0 Then Ini.Write("RecentFiles", 6, mVerfahren6.Text, "")
		If mVerfahren7.Text.Length > 0 Then Ini.Write("RecentFiles", 7, mVerfahren7.Text, "")
		If mVerfahren8.Text.Length > 0 Then Ini.Write("RecentFiles", 8, mVerfahren8.Text, "")
		If mVerfahren9.Text.Length > 0 Then Ini.Write("RecentFiles", 9, mVerfahren9.Text, "")
	End Sub

	Private Sub TxtmfvdA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmfvdA.TextChanged
		' Dots become commas, so the value is kept and saved with a decimal comma. Setting Text
		' raises TextChanged again, and that second pass finds no dot and changes nothing. Setting
		' Text also moves the caret to the start, so it is put back where the user was typing.
		Dim caret As Integer = txtmfvdA.SelectionStart
		txtmfvdA.Text = txtmfvdA.Text.Replace(".", ",")
		txtmfvdA.SelectionStart = caret
	End Sub

	Private Sub InfoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem.Click
		FrmInfo.ShowDialog()
	End Sub

	Private Sub GalileoImWebToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GalileoImWebToolStripMenuItem.Click
		' Process.Start hands the address in Versionen.Webseite to the shell, which opens it with
		' the default handler.
		Process.Start(Versionen.Webseite)
	End Sub

	Private Sub AufNeueVersionPrüfenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AufNeueVersionPrüfenToolStripMenuItem.Click
		Versionen.AufNeueVersionPrüfenMenu()
	End Sub

	''' <summary>
	''' The path is wrapped in quotes so a path containing spaces reaches the editor as one
	''' argument. The editor program is taken from the text box on FrmOptionen. Any exception, such
	''' as an empty or wrong program path, is caught and shown in a message box, so callers never
	''' see it.
	''' </summary>
	Sub DateiImEditorÖffnen(ByVal Datei As String)
		Try
			Datei = """" & Datei & """"
			Process.Start(FrmOptionen.txtExeTextdateien.Text, Datei)
		Catch ex As Exception
			MessageBox.Show("Fehler beim Start des Editors '" & FrmOptionen.txtExeTextdateien.Text & "': " & ex.Message)
		End Try
	End Sub
End Class
