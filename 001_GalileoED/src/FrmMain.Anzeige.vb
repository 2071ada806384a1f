' Drives the visibility, enabled state and contents of the form's four edit areas (runs,
' gravimeters, measurements, readings) from compact flag strings, and fills the measurement and
' reading grids from the data model. Each DisplayForm method reads one character per position: "0"
' switches a feature off or clears it, "1" switches it on, and any other character, such as "-",
' leaves the current state alone. The Clear methods blank grid values, and DisplayFormXxx calls
' them when position 3 is "0". ShowMes first sets the controls, then calls StandSave, then walks
' GravMessung down to the measurement chosen in the three combo boxes and copies it into glbMes,
' grdMes and grdAbl.
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

    ''' <summary>
    ''' Expects at least eight characters, or Substring throws ArgumentOutOfRangeException.
    ''' Positions: 0 enables the combo box, 1 clears its items, 2 shows the grid, 3 blanks its
    ''' values, and 4 to 7 control edit, add, delete and drift. Each position sets the menu item and
    ''' the button together. For example, "1-0-1001" enables the combo box, keeps its items, hides
    ''' the grid, keeps its values, enables edit, disables add and delete, and enables drift.
    ''' </summary>
    Private Sub DisplayFormFah(ByVal fah As String)
        'Modul-User
        If fah.Substring(0, 1) = "0" Then
            cmbFah.Enabled = False
        Else
            If fah.Substring(0, 1) = "1" Then
                cmbFah.Enabled = True
            End If
        End If

        ' Positions 1 and 3 only act on "0". A "1" does not refill the list or the grid; it
        ' behaves like "-".
        If fah.Substring(1, 1) = "0" Then
            cmbFah.Items.Clear()
        End If

        If fah.Substring(2, 1) = "0" Then
            grdFah.Visible = False
        Else
            If fah.Substring(2, 1) = "1" Then
                grdFah.Visible = True
            End If
        End If

        ' This clears only the value column of grdFah. The row labels stay and the grid keeps its
        ' row count.
        If fah.Substring(3, 1) = "0" Then
            ClearFah()
        End If

        'Menu
        If fah.Substring(4, 1) = "0" Then
            MessfahrtBearbeitenToolStripMenuItem.Enabled = False
            cmdFahEdit.Enabled = False
        Else
            If fah.Substring(4, 1) = "1" Then
                MessfahrtBearbeitenToolStripMenuItem.Enabled = True
                cmdFahEdit.Enabled = True
            End If
        End If

        If fah.Substring(5, 1) = "0" Then
            MessfahrtHinzufügenToolStripMenuItem.Enabled = False
            cmdFahAdd.Enabled = False
        Else
            If fah.Substring(5, 1) = "1" Then
                MessfahrtHinzufügenToolStripMenuItem.Enabled = True
                cmdFahAdd.Enabled = True
            End If
        End If

        If fah.Substring(6, 1) = "0" Then
            MessfahrtLöschenToolStripMenuItem.Enabled = False
            cmdFahDel.Enabled = False
        Else
            If fah.Substring(6, 1) = "1" Then
                MessfahrtLöschenToolStripMenuItem.Enabled = True
                cmdFahDel.Enabled = True
            End If
        End If

        If fah.Substring(7, 1) = "0" Then
            MessfahrtdriftToolStripMenuItem.Enabled = False
            cmdFahDrift.Enabled = False
        Else
            If fah.Substring(7, 1) = "1" Then
                MessfahrtdriftToolStripMenuItem.Enabled = True
                cmdFahDrift.Enabled = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Uses the same eight-position layout and the same "0"/"1"/other rules as DisplayFormFah,
    ''' applied to the gravimeter combo box, grid, menu items and buttons. Strings shorter than
    ''' eight characters throw.
    ''' </summary>
    Private Sub DisplayFormGms(ByVal gms As String)
        'Modul-User
        If gms.Substring(0, 1) = "0" Then
            cmbGms.Enabled = False
        Else
            If gms.Substring(0, 1) = "1" Then
                cmbGms.Enabled = True
            End If
        End If

        If gms.Substring(1, 1) = "0" Then
            cmbGms.Items.Clear()
        End If

        If gms.Substring(2, 1) = "0" Then
            grdGms.Visible = False
        Else
            If gms.Substring(2, 1) = "1" Then
                grdGms.Visible = True
            End If
        End If

        If gms.Substring(3, 1) = "0" Then
            ClearGms()
        End If

        'Menu
        If gms.Substring(4, 1) = "0" Then
            GravimeterBearbeitenToolStripMenuItem.Enabled = False
            cmdGmsEdit.Enabled = False
        Else
            If gms.Substring(4, 1) = "1" Then
                GravimeterBearbeitenToolStripMenuItem.Enabled = True
                cmdGmsEdit.Enabled = True
            End If
        End If

        If gms.Substring(5, 1) = "0" Then
            GravimeterHinzufügenToolStripMenuItem.Enabled = False
            cmdGmsAdd.Enabled = False
        Else
            If gms.Substring(5, 1) = "1" Then
                GravimeterHinzufügenToolStripMenuItem.Enabled = True
                cmdGmsAdd.Enabled = True
            End If
        End If

        If gms.Substring(6, 1) = "0" Then
            GravimeterLöschenToolStripMenuItem.Enabled = False
            cmdGmsDel.Enabled = False
        Else
            If gms.Substring(6, 1) = "1" Then
                GravimeterLöschenToolStripMenuItem.Enabled = True
                cmdGmsDel.Enabled = True
            End If
        End If

        If gms.Substring(7, 1) = "0" Then
            GravimeterdriftToolStripMenuItem.Enabled = False
            cmdGmsDrift.Enabled = False
        Else
            If gms.Substring(7, 1) = "1" Then
                GravimeterdriftToolStripMenuItem.Enabled = True
                cmdGmsDrift.Enabled = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Uses the same layout as the other DisplayForm methods, except that position 7 controls the
    ''' measurement test menu item and button instead of a drift function.
    ''' </summary>
    Private Sub DisplayFormMes(ByVal mes As String)
        'Modul-User
        If mes.Substring(0, 1) = "0" Then
            cmbMes.Enabled = False
        Else
            If mes.Substring(0, 1) = "1" Then
                cmbMes.Enabled = True
            End If
        End If

        If mes.Substring(1, 1) = "0" Then
            cmbMes.Items.Clear()
        End If

        If mes.Substring(2, 1) = "0" Then
            grdMes.Visible = False
        Else
            If mes.Substring(2, 1) = "1" Then
                grdMes.Visible = True
            End If
        End If

        If mes.Substring(3, 1) = "0" Then
            ClearMes()
        End If

        'Menu
        If mes.Substring(4, 1) = "0" Then
            MessungBearbeitenToolStripMenuItem.Enabled = False
            cmdMesEdit.Enabled = False
        Else
            If mes.Substring(4, 1) = "1" Then
                MessungBearbeitenToolStripMenuItem.Enabled = True
                cmdMesEdit.Enabled = True
            End If
        End If

        If mes.Substring(5, 1) = "0" Then
            MessungHinzufügenToolStripMenuItem.Enabled = False
            cmdMesAdd.Enabled = False
        Else
            If mes.Substring(5, 1) = "1" Then
                MessungHinzufügenToolStripMenuItem.Enabled = True
                cmdMesAdd.Enabled = True
            End If
        End If

        If mes.Substring(6, 1) = "0" Then
            MessungLöschenToolStripMenuItem.Enabled = False
            cmdMesDel.Enabled = False
        Else
            If mes.Substring(6, 1) = "1" Then
                MessungLöschenToolStripMenuItem.Enabled = True
                cmdMesDel.Enabled = True
            End If
        End If

        If mes.Substring(7, 1) = "0" Then
            MessungTestenToolStripMenuItem.Enabled = False
            cmdMesTest.Enabled = False
        Else
            If mes.Substring(7, 1) = "1" Then
                MessungTestenToolStripMenuItem.Enabled = True
                cmdMesTest.Enabled = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Reads only positions 2, 3, 5 and 6, so any characters at 0, 1, 4 and 7 have no effect here.
    ''' The string still needs at least seven characters. In "--1--11-", the grid is shown, its
    ''' values are kept, and add and delete are both enabled.
    ''' </summary>
    Private Sub DisplayFormAbl(ByVal abl As String)
        'Modul-User
        If abl.Substring(2, 1) = "0" Then
            grdAbl.Visible = False

        Else
            If abl.Substring(2, 1) = "1" Then
                grdAbl.Visible = True
            End If
        End If

        If abl.Substring(3, 1) = "0" Then
            ClearAbl()
        End If

        'Menu
        If abl.Substring(5, 1) = "0" Then
            AblesungHinzufügenToolStripMenuItem.Enabled = False
            cmdAblAdd.Enabled = False
        Else
            If abl.Substring(5, 1) = "1" Then
                AblesungHinzufügenToolStripMenuItem.Enabled = True
                cmdAblAdd.Enabled = True
            End If
        End If

        If abl.Substring(6, 1) = "0" Then
            AblesungLöschenToolStripMenuItem.Enabled = False
            cmdAblDel.Enabled = False
        Else
            If abl.Substring(6, 1) = "1" Then
                AblesungLöschenToolStripMenuItem.Enabled = True
                cmdAblDel.Enabled = True
            End If
        End If


    End Sub


    ''' <summary>
    ''' Blanks column 1 of every row and leaves the other columns unchanged. On an empty grid the
    ''' loop runs from 0 to -1 and does nothing.
    ''' </summary>
    Private Sub ClearFah()
        Dim R As Integer

        For R = 0 To grdFah.RowCount - 1
            grdFah.Rows(R).Cells(1).Value = ""
        Next
    End Sub

    Private Sub ClearGms()
        Dim R As Integer

        For R = 0 To grdGms.RowCount - 1
            grdGms.Rows(R).Cells(1).Value = ""
        Next
    End Sub

    Private Sub ClearMes()
        Dim R As Integer

        For R = 0 To grdMes.RowCount - 1
            grdMes.Rows(R).Cells(1).Value = ""
        Next

    End Sub

    ''' <summary>
    ''' Unlike the other three Clear methods, this blanks every column, because each row of grdAbl
    ''' holds one complete reading rather than a label and a value.
    ''' </summary>
    Private Sub ClearAbl()
        Dim R, C As Integer

        For R = 0 To grdAbl.RowCount - 1
            For C = 0 To grdAbl.ColumnCount - 1
                grdAbl.Rows(R).Cells(C).Value = ""
            Next
        Next

    End Sub

    ''' <summary>
    ''' Order matters here. The flag strings are applied before StandSave, so the state StandSave
    ''' records is the one set on the line above. The data is filled in only after that.
    ''' </summary>
    Private Sub ShowMes()
        Dim z As Integer
        'Menubar ohen einstellen
        DisplayForm("-----", "1-0-1001", "1-0-1001", "1-1-1111", "--1--11-")

        'Stand Buttons/Tools in Matrix abspeichern
        StandSave()
        'Daten anzeigen
        For Each obj_fah In GravMessung.colFah
            ' Matches by display name at each level: run, then gravimeter, then measurement. If no
            ' item is selected or no name matches, nothing is filled in and glbMes keeps its
            ' previous value.
            If obj_fah.bezeichnung = cmbFah.SelectedItem Then
                For Each obj_gms In obj_fah.colGeräte
                    If obj_gms.bezeichnung = cmbGms.SelectedItem Then
                        ' The loops do not stop at the first match. If two measurements share a
                        ' name, the last match overwrites glbMes and both grids.
                        For Each obj_Mes In obj_gms.colMessungen
                            'Messung in Formular übernehmen
                            If obj_Mes.bezeichnung = cmbMes.SelectedItem Then

                                'alle Messungsdaten in glbMes speicher
                                glbMes = obj_Mes

                                'Zeile1: Bezeichnung 
                                grdMes.Rows(0).Cells(1).Value = obj_Mes.bezeichnung
                                'Zeile2: indexP (Schöffelpfeiler)
                                grdMes.Rows(1).Cells(1).Value = obj_Mes.indexP
                                'Zeile3: Status
                                grdMes.Rows(2).Cells(1).Value = obj_Mes.status
                                'Zeile4: Mittelfrequenz
                                grdMes.Rows(3).Cells(1).Value = obj_Mes.mf
                                'Zeile5: Spannung
                                grdMes.Rows(4).Cells(1).Value = obj_Mes.spannung
                                'Zeile6: Gravitemperatur
                                grdMes.Rows(5).Cells(1).Value = obj_Mes.gravtemperatur
                                'Zeile7: Lufttemperatur
                                grdMes.Rows(6).Cells(1).Value = obj_Mes.lufttemperatur
                                'Zeile8: Luftdruck
                                grdMes.Rows(7).Cells(1).Value = obj_Mes.luftdruck
                                'Zeile9: Höhe
                                grdMes.Rows(8).Cells(1).Value = obj_Mes.hoehe
                                'Zeile10: Zählwerk
                                grdMes.Rows(9).Cells(1).Value = obj_Mes.zaehlwerk
                                'Zeile11: Bemerkung
                                grdMes.Rows(10).Cells(1).Value = obj_Mes.bemerkung

                                'Ablesungen
                                If obj_Mes.colAblesungen.Count = 0 Then
                                    'Anzahl Ablesungen in glbMes.colAblesungen = ALLE Ablesungen von glbMes!
                                    'keine Ablesung vorhanden
                                    grdAbl.Visible = False
                                    ' With no readings the grid is hidden and cut down to one row.
                                    ' Only that row's length is reset; its cell values are not
                                    ' blanked here.
                                    grdAbl.RowCount = 1
                                Else
                                    'alle Ablesungen in grdAbl anzeigen
                                    grdAbl.Visible = True
                                    ' Resizes the grid so it has exactly one row per reading
                                    ' before the rows are written by index. Rows beyond the new
                                    ' count are dropped.
                                    grdAbl.RowCount = obj_Mes.colAblesungen.Count
                                    'z=Zeilennummer in grdAbl
                                    z = -1
                                    ' z starts at -1 and is incremented before it is used, so the
                                    ' first reading goes to row 0. Column 0 shows the 1-based
                                    ' number; for three readings, rows 0, 1 and 2 show 1, 2 and 3.
                                    For Each obj_Abl In obj_Mes.colAblesungen
                                        z = z + 1
                                        'Spalte 0: Zähler
                                        grdAbl.Rows(z).Cells(0).Value = z + 1
                                        'Spalte 1: uhrzeit (Format 08:00:03)
                                        grdAbl.Rows(z).Cells(1).Value = obj_Abl.uhrzeitHMS
                                        'Spalte 2: Zählscheibe (mitte)
                                        grdAbl.Rows(z).Cells(2).Value = obj_Abl.zaehlscheibe
                                        'Spalte 3: Feedback (Weite Links: ~6.5, mitte: ~3.245, Weite Rechts ~0.0)
                                        grdAbl.Rows(z).Cells(3).Value = obj_Abl.feedback
                                        'Spalte 4: nicht verwendet
                                        grdAbl.Rows(z).Cells(4).Value = ""
                                    Next
                                End If

                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub

End Class
