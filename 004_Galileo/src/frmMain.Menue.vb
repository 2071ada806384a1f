' Connects the main window's menu and toolbar commands to creating, opening, saving and clearing a
' procedure settings file, and to opening its input and result files for editing. The path of the
' current settings file is kept in glbVerfahrensdatei. Open and Save As set it from a file dialog,
' and Save reuses it or falls back to Save As. Each successful load or save then passes the path
' to VerfahrenAktuell. On first display the form reads the options before checking for updates,
' and both Shown and Resize lay out the input fields from the client width.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DataVisualization.Charting

Imports System.Security.Permissions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Dimensionierungen"

#End Region


    Private Sub FrmGalileo_Shown(sender As Object, e As EventArgs) _
        Handles Me.Shown

        Me.Text = Me.Text & "  " & Globales.Versionen.Versionsinfo
        ' Options must be loaded before the next line reads ChkUpdateprüfung; otherwise the
        ' checkbox would still hold its designer default.
        FrmOptionen.ReadOptionen()
        ' The update check is skipped when running inside the IDE. VB's And does not
        ' short-circuit, so IsExecutedInIDE is evaluated even when the checkbox is clear.
        If FrmOptionen.ChkUpdateprüfung.Checked And Not (Globales.Versionen.IsExecutedInIDE()) Then
            Call Globales.Versionen.UpdateCheck("")
        End If
        Call RecentRead()
        ' Lays the fields out again for the size the form has after font scaling.
        FrmGalileo_Resize(Me, e)
    End Sub

#Region "Fenstergrösse anpassen"
    ''' <summary>
    ''' The name field takes whatever width the other five fields and 56 pixels of spacing leave.
    ''' For example, with a client width of 1000 and the other fields at 80, 60, 60, 60 and 40, the
    ''' name field gets 1000-80-60-60-60-40-56 = 644. The four 8-pixel gaps set below account for 32
    ''' of those 56 pixels.
    ''' </summary>
    Private Sub FrmGalileo_Resize(sender As Object, e As EventArgs) _
        Handles Me.Resize


        'Groupbox eingabedatei


        txtArbeitsname.Width = ClientSize.Width - txtArbeitsnummer.Width - txtOrdnung.Width - txtSST.Width - txtHST.Width - txtStufe.Width - 56

        ' Each box is placed 8 pixels right of the previous one, so these lines must stay in this
        ' order. Each label shares its box's left edge.
        txtOrdnung.Left = txtArbeitsname.Left + txtArbeitsname.Width + 8
        lblOrdnung.Left = txtOrdnung.Left

        txtSST.Left = txtOrdnung.Left + txtOrdnung.Width + 8
        lblSST.Left = txtSST.Left
        txtHST.Left = txtSST.Left + txtSST.Width + 8
        lblHST.Left = txtHST.Left
        txtStufe.Left = txtHST.Left + txtHST.Width + 8
        lblStufe.Left = txtStufe.Left

        ' This width, with a 16-pixel margin, is the one all other path boxes copy below, so it
        ' has to be set first. The browse button sits flush against the box's right end.
        txtMessdatendatei.Width = ClientSize.Width - cmdBrowseMessdatendatei.Width - 16
        cmdBrowseMessdatendatei.Left = txtMessdatendatei.Left + txtMessdatendatei.Width

        txtPunktdatendatei.Width = txtMessdatendatei.Width
        cmdBrowsePunktdatendatei.Left = cmdBrowseMessdatendatei.Left

        txtGeraetedatendatei.Width = txtMessdatendatei.Width
        cmdBrowseGeraetedatendatei.Left = cmdBrowseMessdatendatei.Left

        txtErgebnisdatei.Width = txtMessdatendatei.Width
        cmdBrowseErgebnisdatei.Left = cmdBrowseMessdatendatei.Left

        txtNachweisdatei.Width = txtMessdatendatei.Width
        ' Both graphics browse buttons use the same right-hand column as the other browse buttons.
        cmdBrowseGrafikdatei1.Left = cmdBrowseMessdatendatei.Left
        cmdBrowseGrafikdatei2.Left = cmdBrowseMessdatendatei.Left

        txtGrafikdatei1.Width = txtMessdatendatei.Width
        txtGrafikdatei2.Width = txtMessdatendatei.Width

        cmdBrowseNachweisdatei.Left = cmdBrowseMessdatendatei.Left

        'Groupbox Berechnungsart/Berechnung
        Groupbox1.Width = ClientSize.Width - 16
        ' Right-aligns the read button against the left edge of the device-file browse button, so
        ' it depends on that button's position being set above.
        cmdDateienEinlesen.Left = cmdBrowseGeraetedatendatei.Left - cmdDateienEinlesen.Width


    End Sub
#End Region


    ''' <summary>
    ''' Restores the default procedure settings. Texts are cleared, the height, air pressure, tide
    ''' and drift corrections are switched on, feedback and scale corrections are off, and
    ''' adjustment uses the fixed option with 1.0. glbVerfahrensdatei is not touched, so a later
    ''' Save still writes to the last file path.
    ''' </summary>
    Private Sub NeuToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles ToolStripButton1.Click, NeuToolStripMenuItem.Click
        txtArbeitsnummer.Text = ""
        txtArbeitsname.Text = ""
        txtOrdnung.Text = ""
        txtSST.Text = ""
        txtHST.Text = ""
        txtStufe.Text = ""
        txtMessdatendatei.Text = ""
        txtPunktdatendatei.Text = ""
        txtGeraetedatendatei.Text = ""
        txtErgebnisdatei.Text = ""
        chkNachweisdatei.Checked = False
        txtNachweisdatei.Text = ""
        chkKorrFeedback.Checked = False
        chkKorrHoehe.Checked = True
        chkKorrLuftdruck.Checked = True
        chkKorrGezeiten.Checked = True
        chkAusgleichung.Checked = True
        optAusgleichungFest.Checked = True
        txtmfvdA.Text = "1.0"
        chkKorrDrift.Checked = True
        chkKorrMassstab.Checked = False
    End Sub

    Private Sub ÖffnenToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles ToolStripButton2.Click, ÖffnenToolStripMenuItem.Click
        ' The pattern placed in the file name box makes the dialog list .ini files at first.
        diaOpen.FileName = "*.ini"
        If diaOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The path is stored before reading, so a later plain Save targets this file.
            glbVerfahrensdatei = diaOpen.FileName
            Call VerfahrenRead(glbVerfahrensdatei)
            Call VerfahrenAktuell(glbVerfahrensdatei)
        End If
    End Sub

    Private Sub SpeichernToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles ToolStripButton3.Click, SpeichernToolStripMenuItem.Click
        ' An empty path means the current settings were never saved or opened, so Save behaves
        ' like Save As.
        If glbVerfahrensdatei = "" Then
            Call SpeichernUnterToolStripMenuItem_Click(sender, e)
        Else
            Call VerfahrenSave(glbVerfahrensdatei)
            Call VerfahrenAktuell(glbVerfahrensdatei)
        End If

    End Sub

    ''' <summary>
    ''' If the dialog is cancelled, both the stored path and the file on disk stay as they were.
    ''' </summary>
    Private Sub SpeichernUnterToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles SpeichernUnterToolStripMenuItem.Click
        diaSave.FileName = "*.ini"
        If diaSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            glbVerfahrensdatei = diaSave.FileName
            Call VerfahrenSave(glbVerfahrensdatei)
            Call VerfahrenAktuell(glbVerfahrensdatei)
        End If

    End Sub

    Private Sub LöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles LöschenToolStripMenuItem.Click
        ' Only Yes clears the form, by reusing the New handler. No and Cancel both leave
        ' everything unchanged, and no file on disk is deleted.
        Select Case MessageBox.Show("Soll jetzt das aktuelle Verfahren gelöscht werden?", _
                         "Aktuelles Verfahren löschen", MessageBoxButtons.YesNoCancel, _
                         MessageBoxIcon.Exclamation)
            Case Windows.Forms.DialogResult.Cancel
            Case Windows.Forms.DialogResult.Yes
                Call NeuToolStripMenuItem_Click(sender, e)

        End Select
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles BeendenToolStripMenuItem.Click
        ' Application.Exit closes all open forms of the application, including any drift windows
        ' opened below.
        Application.Exit()
    End Sub

#Region "Recent Menu scripts"
    ''' <summary>
    ''' Each recent entry's menu text is used as the file path. VerfahrenAktuell sets
    ''' glbVerfahrensdatei to it, so a later Save targets the file just opened.
    ''' </summary>
    Private Sub MVerfahren0_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren0.Click
        VerfahrenRead(mVerfahren0.Text)
        Call VerfahrenAktuell(mVerfahren0.Text)

    End Sub

    Private Sub MVerfahren1_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren1.Click
        ' Same as entry 0; the ten handlers differ only in which menu item supplies the path.
        VerfahrenRead(mVerfahren1.Text)
        Call VerfahrenAktuell(mVerfahren1.Text)
    End Sub

    Private Sub MVerfahren2_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren2.Click
        VerfahrenRead(mVerfahren2.Text)
        Call VerfahrenAktuell(mVerfahren2.Text)
    End Sub

    Private Sub MVerfahren3_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren3.Click
        VerfahrenRead(mVerfahren3.Text)
        Call VerfahrenAktuell(mVerfahren3.Text)
    End Sub

    Private Sub MVerfahren4_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren4.Click
        VerfahrenRead(mVerfahren4.Text)
        Call VerfahrenAktuell(mVerfahren4.Text)
    End Sub

    Private Sub MVerfahren5_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren5.Click
        VerfahrenRead(mVerfahren5.Text)
        Call VerfahrenAktuell(mVerfahren5.Text)
    End Sub

    Private Sub MVerfahren6_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren6.Click
        VerfahrenRead(mVerfahren6.Text)
        Call VerfahrenAktuell(mVerfahren6.Text)
    End Sub

    Private Sub MVerfahren7_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren7.Click
        VerfahrenRead(mVerfahren7.Text)
        Call VerfahrenAktuell(mVerfahren7.Text)
    End Sub

    Private Sub MVerfahren8_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren8.Click
        VerfahrenRead(mVerfahren8.Text)
        Call VerfahrenAktuell(mVerfahren8.Text)
    End Sub

    Private Sub MVerfahren9_Click(sender As Object, e As EventArgs) _
        Handles mVerfahren9.Click
        VerfahrenRead(mVerfahren9.Text)
        Call VerfahrenAktuell(mVerfahren9.Text)
    End Sub

#End Region

#Region "Bearbeitungsmenu scripts"
    Private Sub MessdatendateiToolStripMenuItem_Click(sender As Object, e _
        As EventArgs) Handles ToolStripButton4.Click, _
        MessdatendateiToolStripMenuItem.Click
        ' The options text names the program used to edit measurement files.
        Dim strExeDatei As String = FrmOptionen.txtExeMessdatendatei.Text
        ' The exact name GalileoED.exe is taken to mean the copy in this application's own folder.
        ' If that copy is missing, the file opens in the general editor instead.
        If FrmOptionen.txtExeMessdatendatei.Text = "GalileoED.exe" Then
            strExeDatei = System.IO.Path.GetDirectoryName _
                          (Application.ExecutablePath)
            strExeDatei = System.IO.Path.Combine(strExeDatei, "GalileoED.exe")
            If System.IO.File.Exists(strExeDatei) Then
                ' The file argument is quoted so that spaces in it reach the process intact.
                Process.Start(strExeDatei, """" & txtMessdatendatei.Text _
                              & """")
            Else
                Call DateiImEditorÖffnen(txtMessdatendatei.Text)
            End If
        Else
            ' Any other value is used as a program path as it stands. If no file exists there, the
            ' general editor is used.
            If System.IO.File.Exists(FrmOptionen.txtExeMessdatendatei.Text) Then
                ' The empty strings add nothing; the argument is quoted just as in the branch
                ' above.
                Process.Start(FrmOptionen.txtExeMessdatendatei.Text, _
                "" & """" & txtMessdatendatei.Text & """" & "")
            Else
                Call DateiImEditorÖffnen(txtMessdatendatei.Text)
            End If
        End If

    End Sub

    Private Sub PunktdatendateiToolStripMenuItem_Click(sender As Object, e _
        As EventArgs) Handles PunktdatendateiToolStripMenuItem.Click, _
        ToolStripButton5.Click
        Call DateiImEditorÖffnen(txtPunktdatendatei.Text)
    End Sub

    Private Sub GerätedatendateiToolStripMenuItem_Click(sender As Object, e _
        As EventArgs) Handles GerätedatendateiToolStripMenuItem.Click, _
        ToolStripButton6.Click
        Call DateiImEditorÖffnen(txtGeraetedatendatei.Text)
    End Sub

    Private Sub PunktlisteToolStripMenuItem_Click(sender As Object, e _
        As EventArgs) Handles PunktlisteToolStripMenuItem.Click
        ' The point list path comes from the options form, not from a field on this form.
        Call DateiImEditorÖffnen(FrmOptionen.txtAfisdatei.Text)
    End Sub

    Private Sub BerechnungsprotokollToolStripMenuItem_Click(sender As Object, _
        e As EventArgs) Handles BerechnungsprotokollToolStripMenuItem.Click, _
        ToolStripButton11.Click
        Call DateiImEditorÖffnen(txtErgebnisdatei.Text)
    End Sub

    Private Sub MessfahrtdriftToolStripMenuItem_Click(sender As Object, e _
        As EventArgs) Handles MessfahrtdriftToolStripMenuItem.Click, _
        ToolStripButton12.Click
        ' The drift window needs data that is only available after the files have been read. Each
        ' click opens another independent, non-modal window for the same Polynomdatei.
        If datenSindEingeladen Then
            Dim Messfahrtdrift As New frmMessfahrtdrift(Polynomdatei)
            Messfahrtdrift.Show()

        Else
            MessageBox.Show("Dateien mussen eingeladen werden!")
        End If

    End Sub

    Private Sub RechennetzbildToolStripMenuItem_Click(sender As Object, e _
    As EventArgs)
        MsgBox("...später...", MsgBoxStyle.Information, Title:="Rechnenetzbild")
    End Sub

    Private Sub ÜbernahmedateiNachweisToolStripMenuItem_Click(sender As Object, e _
As EventArgs) Handles ÜbernahmedateiNachweisToolStripMenuItem.Click
        Call DateiImEditorÖffnen(txtNachweisdatei.Text)
    End Sub

    Private Sub ZeichendateiToolStripMenuItem_Click(sender As Object, e _
As EventArgs) Handles ZeichendateiToolStripMenuItem.Click
        ' Only the first graphics file is opened; the second path has no command of its own here.
        Call DateiImEditorÖffnen(txtGrafikdatei1.Text)
    End Sub
#End Region

End Class
