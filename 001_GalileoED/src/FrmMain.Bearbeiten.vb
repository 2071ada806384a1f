' Lets the user browse and edit a hierarchy of measurement runs, their gravimeter devices, each
' device's measurements and each measurement's readings. Choosing an entry in one combo box finds
' the matching object by its name, stores it in the shared glbFah, glbGms or glbMes variable,
' fills that level's grid and refills the combo box one level down, so the levels must be chosen
' in order. Any finished cell edit sets the modified flag and enables saving, and leaving a grid
' copies its values back into the matching object. The add and delete handlers address the
' collections from 1 while the combo boxes count from 0, and keep both aligned.
Imports System.IO.StreamWriter
Imports System.Text.UTF8Encoding
Imports System.IO.Ports

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Objects are found by comparing their name with the selected text, so with duplicate names
    ''' the last match wins. The device and measurement globals are reset because they belonged to
    ''' the previously chosen run.
    ''' </summary>
    Private Sub CmbFah_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cmbFah.SelectedIndexChanged

        DisplayForm("-----", "1-1-1111", "1-0-1101", "00000000", "--0--00-")

        For Each fah As Object In GravMessung.colFah
            If fah.bezeichnung = cmbFah.SelectedItem Then
                glbFah = fah
                glbGms = Nothing
                glbMes = Nothing
                grdFah.Rows(0).Cells(1).Value = fah.bezeichnung
                grdFah.Rows(1).Cells(1).Value = fah.datum
                grdFah.Rows(2).Cells(1).Value = fah.zeitbezug
                grdFah.Rows(3).Cells(1).Value = fah.zeitoffset
                grdFah.Rows(4).Cells(1).Value = fah.beobachter
                grdFah.Rows(5).Cells(1).Value = fah.gAnzahl
                ' Only this run's devices are listed; choosing one of them fills the measurement
                ' list.
                cmbGms.Items.Clear()
                For Each gms In fah.colGeräte
                    cmbGms.Items.Add(gms.bezeichnung)
                Next gms
            End If
        Next fah

        StandSave()
    End Sub

    Private Sub CmbGms_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cmbGms.SelectedIndexChanged

        ' The form state and StandSave run before the lookup, so they see the previous device
        ' still in glbGms.
        DisplayForm("-----", "1-0-1001", "1-1-1111", "1-0-0100", "--0--00-")
        StandSave()

        For Each fah As Object In GravMessung.colFah
            If fah.bezeichnung = cmbFah.SelectedItem Then
                For Each gms In fah.colGeräte
                    ' Setting glbGms here is what lets the add and delete handlers for devices and
                    ' measurements act on the chosen device.
                    If gms.bezeichnung = cmbGms.SelectedItem Then
                        glbGms = gms
                        grdGms.Rows(0).Cells(1).Value = gms.bezeichnung
                        grdGms.Rows(1).Cells(1).Value = gms.typ
                        grdGms.Rows(2).Cells(1).Value = gms.polynom
                        cmbMes.Items.Clear()
                        For Each mes In gms.colMessungen
                            cmbMes.Items.Add(mes.bezeichnung)
                        Next mes
                    End If
                Next gms
            End If
        Next fah

    End Sub

    Private Sub CmbMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMes.SelectedIndexChanged
        ShowMes()
    End Sub

    ''' <summary>
    ''' Only marks the data as changed; the values reach the run object when the grid loses focus.
    ''' The status bar shows the flag as the text "True".
    ''' </summary>
    Private Sub GrdFah_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdFah.CellEndEdit
        GravMessung.veraendert = True
        SpeichernToolStripMenuItem.Enabled = GravMessung.veraendert
        SpeichernAlsToolStripMenuItem.Enabled = GravMessung.veraendert
        cmdSave.Enabled = GravMessung.veraendert
        StatusStrip1.Items(0).Text = GravMessung.veraendert
    End Sub

    Private Sub GrdFah_Leave(sender As Object, e As EventArgs) Handles grdFah.Leave
        ' Once any edit has set the flag, every later Leave rewrites the selected run from the
        ' grid, even if that grid was not edited.
        If GravMessung.veraendert Then
            For Each fah As Object In GravMessung.colFah
                If fah.bezeichnung = cmbFah.Text Then
                    ' A rename is done by inserting the grid's new name at the selected position
                    ' and then removing the old name. Remove drops the first equal entry, so if
                    ' the name is unchanged the inserted copy is removed and the list keeps one
                    ' entry.
                    cmbFah.Items.Insert(cmbFah.SelectedIndex, grdFah.Rows(0).Cells(1).Value)
                    cmbFah.Items.Remove(fah.bezeichnung)
                    fah.bezeichnung = grdFah.Rows(0).Cells(1).Value
                    fah.datum = grdFah.Rows(1).Cells(1).Value
                    fah.zeitbezug = grdFah.Rows(2).Cells(1).Value
                    fah.zeitoffset = grdFah.Rows(3).Cells(1).Value
                    fah.beobachter = grdFah.Rows(4).Cells(1).Value
                    ' Grid cells are assigned without checks, so whatever was typed is stored as
                    ' it stands.
                    fah.gAnzahl = grdFah.Rows(5).Cells(1).Value
                    ' Mono drops the selection when the selected entry is removed above; selecting
                    ' the entry again shows the values taken over.
                    cmbFah.SelectedItem = fah.bezeichnung
                End If
            Next fah
        End If
    End Sub

    Private Sub GrdGms_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdGms.CellEndEdit
        GravMessung.veraendert = True
        SpeichernToolStripMenuItem.Enabled = GravMessung.veraendert
        SpeichernAlsToolStripMenuItem.Enabled = GravMessung.veraendert
        cmdSave.Enabled = GravMessung.veraendert
        StatusStrip1.Items(0).Text = GravMessung.veraendert
    End Sub

    ''' <summary>
    ''' Works like the run grid, but walks from the selected run to the selected device, both
    ''' matched by the combo boxes' text.
    ''' </summary>
    Private Sub GrdGms_Leave(sender As Object, e As EventArgs) Handles grdGms.Leave
        If GravMessung.veraendert Then
            For Each fah As Object In GravMessung.colFah
                If fah.bezeichnung = cmbFah.Text Then
                    For Each gms In fah.colGeräte
                        If gms.bezeichnung = cmbGms.Text Then
                            cmbGms.Items.Insert(cmbGms.SelectedIndex, grdGms.Rows(0).Cells(1).Value)
                            cmbGms.Items.Remove(gms.bezeichnung)
                            gms.bezeichnung = grdGms.Rows(0).Cells(1).Value
                            gms.typ = grdGms.Rows(1).Cells(1).Value
                            gms.polynom = grdGms.Rows(2).Cells(1).Value
                            cmbGms.SelectedItem = gms.bezeichnung
                        End If
                    Next gms
                End If
            Next fah
        End If
    End Sub

    Private Sub GrdMes_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdMes.CellEndEdit
        GravMessung.veraendert = True
        SpeichernToolStripMenuItem.Enabled = GravMessung.veraendert
        SpeichernAlsToolStripMenuItem.Enabled = GravMessung.veraendert
        cmdSave.Enabled = GravMessung.veraendert
        StatusStrip1.Items(0).Text = GravMessung.veraendert
    End Sub

    ''' <summary>
    ''' Numeric fields pass through KommaToPunkt before storing, while name, index, status, counter
    ''' and remark are copied as typed.
    ''' </summary>
    Private Sub GrdMes_Leave(sender As Object, e As EventArgs) Handles grdMes.Leave
        If GravMessung.veraendert Then
            For Each fah As Object In GravMessung.colFah
                If fah.bezeichnung = cmbFah.Text Then
                    For Each gms In fah.colGeräte
                        If gms.bezeichnung = cmbGms.Text Then
                            For Each mes In gms.colMessungen
                                If mes.bezeichnung = cmbMes.Text Then
                                    cmbMes.Items.Insert(cmbMes.SelectedIndex, grdMes.Rows(0).Cells(1).Value)
                                    cmbMes.Items.Remove(mes.bezeichnung)
                                    mes.bezeichnung = grdMes.Rows(0).Cells(1).Value
                                    mes.indexP = grdMes.Rows(1).Cells(1).Value
                                    mes.status = grdMes.Rows(2).Cells(1).Value
                                    mes.mf = KommaToPunkt(grdMes.Rows(3).Cells(1).Value)
                                    mes.spannung = KommaToPunkt(grdMes.Rows(4).Cells(1).Value)
                                    mes.gravtemperatur = KommaToPunkt(grdMes.Rows(5).Cells(1).Value)
                                    mes.lufttemperatur = KommaToPunkt(grdMes.Rows(6).Cells(1).Value)
                                    mes.luftdruck = KommaToPunkt(grdMes.Rows(7).Cells(1).Value)
                                    mes.hoehe = KommaToPunkt(grdMes.Rows(8).Cells(1).Value)
                                    mes.zaehlwerk = grdMes.Rows(9).Cells(1).Value
                                    mes.bemerkung = grdMes.Rows(10).Cells(1).Value
                                    ' Save writes the readings that carry the measurement's name.
                                    For Each abl In mes.colAblesungen
                                        ' After a rename every reading of this measurement gets
                                        ' the new name, so no reading keeps the old one.
                                        abl.indexM = mes.bezeichnung
                                    Next
                                    cmbMes.SelectedItem = mes.bezeichnung
                                End If
                            Next mes
                        End If
                    Next gms
                End If
            Next fah
        End If
    End Sub

    Private Sub GrdAbl_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdAbl.CellEndEdit
        GravMessung.veraendert = True
        SpeichernToolStripMenuItem.Enabled = GravMessung.veraendert
        SpeichernAlsToolStripMenuItem.Enabled = GravMessung.veraendert
        cmdSave.Enabled = GravMessung.veraendert
        StatusStrip1.Items(0).Text = GravMessung.veraendert
    End Sub

    ''' <summary>
    ''' Delegates the copy from grid to readings entirely to SaveAbl.
    ''' </summary>
    Private Sub GrdAbl_Leave(sender As Object, e As EventArgs) Handles grdAbl.Leave
        ' Unlike the other grids, this writes back on every Leave, changed or not, while a
        ' measurement is chosen: choosing a run clears glbMes before the hidden grid's Leave fires.
        If glbMes IsNot Nothing Then glbMes.SaveAbl(grdAbl)
    End Sub

    Private Sub AblesungHinzufügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmdAblAdd.Click, AblesungHinzufügenToolStripMenuItem.Click
        glbMes.AddAbl()
        glbMes.ShowAbl(grdAbl)
        ' The collection is addressed from 1, so Count picks the reading just added; the check
        ' keeps an empty collection from being indexed.
        If glbMes.colAblesungen.Count > 0 Then glbAbl = glbMes.colAblesungen(glbMes.colAblesungen.Count)
        Statusanzeige(True)
    End Sub

    Private Sub AblesungLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmdAblDel.Click, AblesungLöschenToolStripMenuItem.Click
        ' The grid's current row counts from 0 and the readings collection from 1; for example row
        ' 2 removes reading 3.
        glbMes.DelAbl(grdAbl.CurrentCellAddress.Y + 1)
        glbMes.ShowAbl(grdAbl)
        Statusanzeige(True)
    End Sub

    ''' <summary>
    ''' AddMes creates and names the new measurement. Its entry is appended to the combo box and
    ''' selected at Count - 1, which fires the selection handler that shows it.
    ''' </summary>
    Private Sub MessungHinzufügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmdMesAdd.Click, MessungHinzufügenToolStripMenuItem.Click
        glbGms.AddMes()
        glbMes = glbGms.colMessungen(glbGms.colMessungen.Count)
        cmbMes.Items.Add(glbMes.bezeichnung)
        cmbMes.SelectedIndex = glbGms.colMessungen.Count - 1
        Statusanzeige(True)
    End Sub

    Private Sub MessungLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmdMesDel.Click, MessungLöschenToolStripMenuItem.Click
        ' The selected position is turned into a 1-based collection index, for example combo index
        ' 0 deletes measurement 1.
        glbGms.DelMes(cmbMes.SelectedIndex + 1)
        If cmbMes.SelectedIndex >= 0 Then
            cmbMes.Items.RemoveAt(cmbMes.SelectedIndex)
            ' When the last measurement is gone the measurement panel is reset; otherwise
            ' selecting the first entry shows it through ShowMes.
            If glbGms.colMessungen.Count = 0 Then
                DisplayFormMes("000001000")
            Else
                cmbMes.SelectedIndex = 0
            End If
            ' The reading grid is reset in both cases because the measurement it showed no longer
            ' exists.
            DisplayFormAbl("xx00x00xx")
            Statusanzeige(True)
        End If
    End Sub

    Private Sub GravimeterHinzufügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmdGmsAdd.Click, GravimeterHinzufügenToolStripMenuItem.Click
        Dim strBezeichnung As String
        ' An empty reply, which includes pressing Cancel, adds nothing.
        strBezeichnung = InputBox("Gerätebezeichnung", "Neues Gerät zur Messfahrt hinzufügen")
        If strBezeichnung = "" Then Exit Sub
        ' The new device becomes the last member of the run's collection, so Count - 1 is its
        ' combo position.
        glbFah.AddGms(strBezeichnung)
        glbGms = glbFah.colGeräte(glbFah.colGeräte.Count)
        cmbGms.Items.Add(glbGms.bezeichnung)
        cmbGms.SelectedIndex = glbFah.colGeräte.Count - 1
        Statusanzeige(True)
    End Sub

    Private Sub GravimeterLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmdGmsDel.Click, GravimeterLöschenToolStripMenuItem.Click
        glbFah.DelGms(cmbGms.SelectedIndex + 1)
        If cmbGms.SelectedIndex >= 0 Then
            cmbGms.Items.RemoveAt(cmbGms.SelectedIndex)
            If glbFah.colGeräte.Count = 0 Then
                DisplayFormGms("000001000")
                DisplayFormMes("000000000")
            Else
                ' Selecting index 0 fires the device handler, which refills the measurement list
                ' for that device; the next check therefore counts that device's measurements.
                cmbGms.SelectedIndex = 0
                ' The first remaining device may have no measurements.
                If cmbMes.Items.Count > 0 Then cmbMes.SelectedIndex = 0
            End If
            DisplayFormAbl("xx00x00xx")
            Statusanzeige(True)
        End If
    End Sub

    Private Sub MessfahrtHinzufügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmdFahAdd.Click, MessfahrtHinzufügenToolStripMenuItem.Click
        Dim strDatum As String
        Dim strBezeichnung As String
        ' Converting Now to a string uses the current culture, and the first ten characters are
        ' taken as the date suggested as the name and stored with the run. The Substring call
        ' needs the formatted text to be at least ten characters long.
        strDatum = Now
        strDatum = strDatum.Substring(0, 10)
        strBezeichnung = InputBox("Messfahrtbezeichnung", "Neue Messfahrt hinzufügen", strDatum)
        If strBezeichnung = "" Then Exit Sub
        ' The new run is appended, so it is addressed by Count in the collection and by Count - 1
        ' in the combo box.
        GravMessung.AddFah(strBezeichnung, strDatum)
        glbFah = GravMessung.colFah(GravMessung.colFah.Count)
        cmbFah.Items.Add(glbFah.bezeichnung)
        cmbFah.SelectedIndex = GravMessung.colFah.Count - 1
        Statusanzeige(True)
    End Sub

    Private Sub MessfahrtLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmdFahDel.Click, MessfahrtLöschenToolStripMenuItem.Click
        ' The selected combo position is turned into a 1-based collection index for DelFah,
        ' mirroring the device and measurement delete handlers.
        GravMessung.DelFah(cmbFah.SelectedIndex + 1)
        If cmbFah.SelectedIndex >= 0 Then
            cmbFah.Items.RemoveAt(cmbFah.SelectedIndex)
            ' With no runs left, the run, device and measurement panels are all reset, since
            ' nothing remains below.
            If GravMessung.colFah.Count = 0 Then
                DisplayFormFah("000001000")
                DisplayFormGms("000000000")
                DisplayFormMes("000000000")
            Else
                ' Each selection fires its own handler, which refills the list one level down
                ' before that list is checked.
                cmbFah.SelectedIndex = 0
                ' The first remaining trip may have no devices, its first device no measurements.
                If cmbGms.Items.Count > 0 Then cmbGms.SelectedIndex = 0
                If cmbMes.Items.Count > 0 Then cmbMes.SelectedIndex = 0
            End If
            DisplayFormAbl("xx00x00xx")
            Statusanzeige(True)
        End If
    End Sub

    ''' <summary>
    ''' Shows the current chain of selected run, device, measurement and reading in the window
    ''' title, stopping at the first level with nothing chosen.
    ''' </summary>
    Private Sub CmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        If Not (glbFah Is Nothing) Then
            Text = "=> " & glbFah.bezeichnung
            If Not (glbGms Is Nothing) Then
                Text &= " -> " & glbGms.bezeichnung
                If Not (glbMes Is Nothing) Then
                    Text &= " -> " & glbMes.bezeichnung
                    If Not (glbAbl Is Nothing) Then
                        Text &= " -> " & glbAbl.UhrzeitHMS
                    End If
                End If
            End If
        End If
    End Sub

End Class
