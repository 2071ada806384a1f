Imports System.IO

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	Private Sub CmdBrowseNachweisdatei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowseNachweisdatei.Click
		' diaOpen is shared by all browse buttons, so each handler sets its own file name pattern
		' first. The text box changes only when the user confirms with OK.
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

	Private Sub CmdBrowseGrafikdatei2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowseGrafikdatei2.Click
		diaOpen.FileName = "*.gis"
		If diaOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
			txtGrafikdatei2.Text = diaOpen.FileName
		End If
	End Sub

	Private Sub VerfahrenRead(ByVal verfahrensdatei As String)
		'Auswertung Einlesen
		Dim strauswertung As String
		Dim strTokken As String = ""
		Dim blnStart As Boolean = False
		Dim strFehlerText As String
		' If the file is missing, no control is touched and DateienEinlesen is not called.
		If File.Exists(verfahrensdatei) = False Then
			MsgBox("Datei " & verfahrensdatei & " nicht gefunden. Abbruch.")
			Exit Sub
		End If
		' File.OpenText reads UTF-8, the same encoding the StreamWriter in VerfahrenSave uses by
		' default. Keys such as "Aufstellhöhe" and "Maßstab" match only while both sides agree on
		' the encoding.
		Using tinfodatei As StreamReader = File.OpenText(verfahrensdatei)
			Do
				strauswertung = tinfodatei.ReadLine
				If strauswertung IsNot Nothing = True Then
					If strauswertung IsNot "" = True Then
						' Keys are parsed only after the "[Galileo]" line. Once that line is seen,
						' every following line is parsed, including lines under later sections.
						If strauswertung.Length > 8 And strauswertung = "[Galileo]" Then blnStart = True
						If blnStart = True Then
							' ">=" lets a key with an empty value, such as "Datei Messdaten=",
							' match too, so the text box is emptied rather than keeping what it
							' held before the file was read. The same holds for the text keys below.
							If strauswertung.Length >= 16 AndAlso strauswertung.Substring(0, 16) = "Datei Messdaten=" Then txtMessdatendatei.Text = strauswertung.Substring(16, strauswertung.Length - 16)
							If strauswertung.Length >= 17 AndAlso strauswertung.Substring(0, 17) = "Datei Punktdaten=" Then txtPunktdatendatei.Text = strauswertung.Substring(17, strauswertung.Length - 17)
							If strauswertung.Length >= 22 AndAlso strauswertung.Substring(0, 22) = "Datei Gravimeterdaten=" Then txtGeraetedatendatei.Text = strauswertung.Substring(22, strauswertung.Length - 22)
							If strauswertung.Length >= 16 AndAlso strauswertung.Substring(0, 16) = "Datei Protokoll=" Then txtErgebnisdatei.Text = strauswertung.Substring(16, strauswertung.Length - 16)
							If strauswertung.Length >= 15 AndAlso strauswertung.Substring(0, 15) = "Datei Nachweis=" Then txtNachweisdatei.Text = strauswertung.Substring(15, strauswertung.Length - 15)
							If strauswertung.Length >= 13 AndAlso strauswertung.Substring(0, 13) = "Datei Grafik=" Then txtGrafikdatei1.Text = strauswertung.Substring(13, strauswertung.Length - 13)
							If strauswertung.Length >= 14 AndAlso strauswertung.Substring(0, 14) = "Arbeitsnummer=" Then txtArbeitsnummer.Text = strauswertung.Substring(14, strauswertung.Length - 14)
							If strauswertung.Length >= 12 AndAlso strauswertung.Substring(0, 12) = "Arbeitsname=" Then txtArbeitsname.Text = strauswertung.Substring(12, strauswertung.Length - 12)
							If strauswertung.Length >= 8 AndAlso strauswertung.Substring(0, 8) = "Ordnung=" Then txtOrdnung.Text = strauswertung.Substring(8, strauswertung.Length - 8)
							If strauswertung.Length >= 4 AndAlso strauswertung.Substring(0, 4) = "SST=" Then txtSST.Text = strauswertung.Substring(4, strauswertung.Length - 4)
							If strauswertung.Length >= 4 AndAlso strauswertung.Substring(0, 4) = "HST=" Then txtHST.Text = strauswertung.Substring(4, strauswertung.Length - 4)
							If strauswertung.Length >= 18 AndAlso strauswertung.Substring(0, 18) = "Genauigkeitsstufe=" Then txtStufe.Text = strauswertung.Substring(18, strauswertung.Length - 18)

							If strauswertung.Length > 23 AndAlso strauswertung.Substring(0, 23) = "Korrektur Aufstellhöhe=" Then
								strTokken = strauswertung.Substring(23, strauswertung.Length - 23)
								' Only "1" or "True" checks the box. "False", any other text or a
								' different letter case unchecks it. VerfahrenSave writes Booleans
								' with &, which gives "True" or "False".
								If strTokken = "1" Or strTokken = "True" Then
									chkKorrHoehe.Checked = True
								Else
									chkKorrHoehe.Checked = False
								End If
							End If

							If strauswertung.Length > 20 AndAlso strauswertung.Substring(0, 20) = "Korrektur Luftdruck=" Then
								strTokken = strauswertung.Substring(20, strauswertung.Length - 20)
								If strTokken = "1" Or strTokken = "True" Then
									chkKorrLuftdruck.Checked = True
								Else
									chkKorrLuftdruck.Checked = False
								End If
							End If

							If strauswertung.Length > 19 AndAlso strauswertung.Substring(0, 19) = "Korrektur Gezeiten=" Then
								strTokken = strauswertung.Substring(19, strauswertung.Length - 19)
								If strTokken = "1" Or strTokken = "True" Then
									chkKorrGezeiten.Checked = True
								Else
									chkKorrGezeiten.Checked = False
								End If
							End If

							If strauswertung.Length > 24 AndAlso strauswertung.Substring(0, 24) = "Auswertung Ausgleichung=" Then
								strTokken = strauswertung.Substring(24, strauswertung.Length - 24)
								If strTokken = "1" Or strTokken = "True" Then
									chkAusgleichung.Checked = True
								Else
									chkAusgleichung.Checked = False
								End If
							End If

							' Fest and Frei each set both radio buttons, so whichever key comes
							' later in the file wins. VerfahrenSave writes Fest before Frei, so in
							' saved files the Frei line decides.
							If strauswertung.Length > 29 Then
								strauswertung.Substring(0, 29)
								If strauswertung.Substring(0, 29) = "Auswertung Ausgleichung Fest=" Then
									strTokken = strauswertung.Substring(29, strauswertung.Length - 29)
									If strTokken = "1" Or strTokken = "True" Then
										optAusgleichungFest.Checked = True
										optAusgleichungFrei.Checked = False
									Else
										optAusgleichungFest.Checked = False
										optAusgleichungFrei.Checked = True
									End If
								End If
							End If
							If strauswertung.Length > 29 AndAlso strauswertung.Substring(0, 29) = "Auswertung Ausgleichung Frei=" Then
								strTokken = strauswertung.Substring(29, strauswertung.Length - 29)
								If strTokken = "1" Or strTokken = "True" Then
									optAusgleichungFrei.Checked = True
									optAusgleichungFest.Checked = False
								Else
									optAusgleichungFrei.Checked = False
									optAusgleichungFest.Checked = True
								End If
							End If

							If strauswertung.Length >= 18 AndAlso strauswertung.Substring(0, 18) = "Auswertung mf vdA=" Then
								txtmfvdA.Text = strauswertung.Substring(18, strauswertung.Length - 18)
							End If

							If strauswertung.Length > 17 AndAlso strauswertung.Substring(0, 17) = "Auswertung Drift=" Then
								strTokken = strauswertung.Substring(17, strauswertung.Length - 17)
								If strTokken = "1" Or strTokken = "True" Then
									chkKorrDrift.Checked = True
								Else
									chkKorrDrift.Checked = False
								End If
							End If

							' This key and "Auswertung Drift=" both drive chkKorrDrift, and the
							' later line in the file wins. VerfahrenSave writes only this key.
							If strauswertung.Length > 30 AndAlso strauswertung.Substring(0, 30) = "Auswertung Ausgleichung Drift=" Then
								strTokken = strauswertung.Substring(30, strauswertung.Length - 30)
								If strTokken = "1" Or strTokken = "True" Then
									chkKorrDrift.Checked = True
								Else
									chkKorrDrift.Checked = False
								End If
							End If

							' The 32-character prefix ends in "=". The constant lines "Maßstab
							' Arbeit=" and "Maßstab Gravimeter=" have a space at that position and
							' are not picked up here.
							If strauswertung.Length > 32 AndAlso strauswertung.Substring(0, 32) = "Auswertung Ausgleichung Maßstab=" Then
								strTokken = strauswertung.Substring(32, strauswertung.Length - 32)
								If strTokken = "1" Or strTokken = "True" Then
									chkKorrMassstab.Checked = True
								Else
									chkKorrMassstab.Checked = False
								End If
							End If
						End If
					End If
				End If
			Loop Until strauswertung Is Nothing
		End Using

		' The message appears only if colFehler holds entries once DateienEinlesen has run.
		' colFehler must not be Nothing at this point.
		strFehlerText = DateienEinlesen()
		If colFehler.Count > 0 Then
			MsgBox(strFehlerText, MsgBoxStyle.Critical, "Auswertung")
		End If
	End Sub

	Private Sub VerfahrenSave(ByVal verfahrensdatei As String)
		'Verfahren speichern
		Using strPunkte As StreamWriter = New StreamWriter(verfahrensdatei)
			strPunkte.WriteLine("[Galileo]")
			strPunkte.WriteLine("Datum=" & Now)
			strPunkte.WriteLine("Datei Messdaten=" & txtMessdatendatei.Text)
			strPunkte.WriteLine("Datei Punktdaten=" & txtPunktdatendatei.Text)
			strPunkte.WriteLine("Datei Gravimeterdaten=" & txtGeraetedatendatei.Text)
			strPunkte.WriteLine("Datei Protokoll=" & txtErgebnisdatei.Text)
			strPunkte.WriteLine("Datei Nachweis=" & txtNachweisdatei.Text)
			strPunkte.WriteLine("Datei Grafik=" & txtGrafikdatei1.Text)
			strPunkte.WriteLine("Arbeitsnummer=" & txtArbeitsnummer.Text)
			strPunkte.WriteLine("Arbeitsname=" & txtArbeitsname.Text)
			strPunkte.WriteLine("Ordnung=" & txtOrdnung.Text)
			strPunkte.WriteLine("SST=" & txtSST.Text)
			strPunkte.WriteLine("HST=" & txtHST.Text)
			strPunkte.WriteLine("Genauigkeitsstufe=" & txtStufe.Text)
			strPunkte.WriteLine("Korrektur Aufstellhöhe=" & chkKorrHoehe.Checked)
			strPunkte.WriteLine("Korrektur Luftdruck=" & chkKorrLuftdruck.Checked)
			strPunkte.WriteLine("Korrektur Gezeiten=" & chkKorrGezeiten.Checked)
			strPunkte.WriteLine("Auswertung Ausgleichung=" & chkAusgleichung.Checked)
			strPunkte.WriteLine("Auswertung Ausgleichung Fest=" & optAusgleichungFest.Checked)
			strPunkte.WriteLine("Auswertung Ausgleichung Frei=" & optAusgleichungFrei.Checked)
			strPunkte.WriteLine("Auswertung mf vdA=" & txtmfvdA.Text)
			strPunkte.WriteLine("Auswertung Ausgleichung Drift=" & chkKorrDrift.Checked)
			strPunkte.WriteLine("Auswertung Ausgleichung Maßstab=" & chkKorrMassstab.Checked)
			strPunkte.WriteLine("Auswertung Ausgleichung Maßstab Arbeit=True")
			strPunkte.WriteLine("Auswertung Ausgleichung Maßstab Gravimeter=False")
		End Using
	End Sub

	Private Sub VerfahrenAktuell(ByVal verfahrensdatei As String)
		Dim colVerfahrensdateien As New ArrayList
		' glbVerfahrensdatei and the window title always name the settings file passed in last.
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
		' ArrayList.Remove removes only the first equal string, compared case-sensitively, so the
		' same path in different letter case stays a separate entry. Example: opening the path in
		' slot 3 moves it to slot 0 and shifts slots 0–2 down by one. A path not yet in the list
		' is inserted at the front, making 11 entries, and the 11th is dropped because only
		' Item(0) to Item(9) are copied back.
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
		' Items are only ever made visible here, never hidden again.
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
		RecentSave()
	End Sub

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
		' A menu entry is shown only when its stored text is non-empty.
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
	''' Empty slots are skipped, so an ini entry already stored for such a slot is left unchanged.
	''' VerfahrenAktuell fills slots from the front, so empty slots sit only at the end.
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
		Process.Start(Versionen.Webseite)
	End Sub

	Private Sub AufNeueVersionPrüfenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AufNeueVersionPrüfenToolStripMenuItem.Click
		Versionen.AufNeueVersionPrüfenMenu()
	End Sub

	Sub DateiImEditorÖffnen(ByVal Datei As String)
		Try
			' The quotes keep a path with spaces as a single argument for the editor.
			Datei = """" & Datei & """"
			Process.Start(FrmOptionen.txtExeTextdateien.Text, Datei)
		Catch ex As Exception
			' If the editor path in FrmOptionen is empty or cannot be started, only this message
			' is shown.
			MessageBox.Show("Fehler beim Start des Editors '" & FrmOptionen.txtExeTextdateien.Text & "': " & ex.Message)
		End Try
	End Sub
End Class
