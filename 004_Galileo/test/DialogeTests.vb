''' <summary>The Anschlusspunkte dialog and the text viewer through Galileo's own forms.</summary>
Public Class DialogeTests

    <Fact>
    Public Sub AnschlusspunkteSpeichernSchreibtPunktdateiAbbrechenNicht()
        Using u As New Umgebung
            u.Einlesen()
            ' The handler registered under the form's name drives the Anschlusspunkte dialog once
            ' the Anschlusspunkte button below opens it, so every edit and assert inside runs
            ' while that dialog is shown.
            u.Dialoge.Bei("frmAnschlusspunkt") =
                Sub(f)
                    Dim dlg = CType(f, Global.Galileo.frmAnschlusspunkt)
                    ' One row per point read from beispiel.ps, in file order: row n is written
                    ' back as line n, so row 1 becomes zeilen(1), the 1234500002 line.
                    Assert.Equal(4, dlg.dgvPunktdaten.Rows.Count)
                    Assert.Equal({True, True, False, False}, dlg.dgvPunktdaten.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ApColumn").FormattedValue))
                    ' Row 1 loses its connection-point flag and row 2 gains it; the saved lines
                    ' then carry 0 and 1 as their second field.
                    dlg.dgvPunktdaten.Rows(1).Cells("ApColumn").Value = False
                    dlg.dgvPunktdaten.Rows(2).Cells("ApColumn").Value = True
                    dlg.dgvPunktdaten.Rows(3).Cells("Name").Value = "Kirchturm"
                    ' A height typed with a decimal comma, as in the grid's editor.
                    dlg.dgvPunktdaten.CurrentCell = dlg.dgvPunktdaten.Rows(3).Cells("Hohe")
                    ' Typing through the editing control makes the grid parse "58,75" as user
                    ' input; the file must then hold 58.75 with a decimal point.
                    dlg.dgvPunktdaten.BeginEdit(True)
                    dlg.dgvPunktdaten.EditingControl.Text = "58,75"
                    dlg.dgvPunktdaten.EndEdit()
                    ' What .NET's grid stores for a cleared cell (Mono's stores "").
                    dlg.dgvPunktdaten.Rows(2).Cells("Name").Value = DBNull.Value
                    dlg.btSpeichern.PerformClick()
                End Sub
            u.Haupt.Anschlusspunkte.PerformClick()
            ' Saving must succeed without any message box.
            Assert.Empty(u.Dialoge.Texte)
            Dim zeilen = File.ReadAllLines(u.Datei("beispiel.ps"))
            Assert.Equal("1234500002,0,100,000,50.94000,6.98000,100,61.5,100,981118.024,-0.3086,,Punkt 2", zeilen(1))
            Assert.StartsWith("1234500003,1,", zeilen(2))
            Assert.EndsWith(",Kirchturm", zeilen(3))
            Assert.Contains(",58.75,", zeilen(3))
            Assert.EndsWith(",", zeilen(2))
            ' After a save the button falls back to its unread state, so the changed file has to
            ' be read again before evaluating.
            Assert.Equal("Dateien einlesen!", u.Haupt.cmdDateienEinlesen.Text)

            ' Read again so the cancel case starts from loaded data, and take the file as it
            ' stands for comparison.
            u.Einlesen()
            Dim vorher = File.ReadAllText(u.Datei("beispiel.ps"))
            u.Dialoge.Bei("frmAnschlusspunkt") =
                Sub(f)
                    Dim dlg = CType(f, Global.Galileo.frmAnschlusspunkt)
                    dlg.dgvPunktdaten.Rows(0).Cells("ApColumn").Value = False
                    dlg.dgvPunktdaten.Rows(0).Cells("Name").Value = "Abgebrochen"
                    dlg.btAbbrechen.PerformClick()
                End Sub
            u.Haupt.Anschlusspunkte.PerformClick()
            Assert.Empty(u.Dialoge.Texte)
            ' Cancelling leaves the file exactly as it was, although row 0 had been edited.
            Assert.Equal(vorher, File.ReadAllText(u.Datei("beispiel.ps")))
            ' The points in memory, which the evaluation uses, are as before the edits.
            Dim p1 As New Global.Galileo.clsGravPunkt With {.pkz = "1234500001"}
            u.Haupt.GravPunkte.GetPunkt(p1)
            Assert.Equal("1", p1.ap)
            Assert.Equal("Punkt 1", p1.name)
            ' Cancelling also keeps the loaded state, unlike saving.
            Assert.Equal("Dateien sind eingeladen!", u.Haupt.cmdDateienEinlesen.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Under the test runner Galileo's exe folder is the runner's, which holds no GalileoED.exe, so
    ''' the measurement file takes the text viewer branch as well.
    ''' </summary>
    <Fact>
    Public Sub DateienOhneGalileoEDImTextbetrachter()
        Using u As New Umgebung
            u.Einlesen()
            ' Each of the four buttons opens one of the files; what got opened is collected in
            ' u.Geoeffnet.
            u.Haupt.ToolStripButton4.PerformClick()
            u.Haupt.ToolStripButton5.PerformClick()
            u.Haupt.ToolStripButton6.PerformClick()
            u.Haupt.ToolStripButton11.PerformClick()
            Dim geoeffnet As String() = {}
            ' Reads the record up to 20 times and stops once it has at least four lines; with
            ' fewer the comparison below fails.
            For i = 1 To 20
                geoeffnet = u.Geoeffnet.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If geoeffnet.Length >= 4 Then Exit For
            Next
            Assert.Empty(u.Dialoge.Texte)
            ' Sorted on both sides so the order of the clicks does not matter; exactly these four
            ' paths must appear.
            Assert.Equal({"beispiel.gs", "beispiel.ms", "beispiel.ps", "ergebnis.txt"}.Select(Function(d) u.Datei(d)), geoeffnet.OrderBy(Function(d) d))
        End Using
    End Sub
End Class
