Public Class frmAblesungen
    Private ablesungen As New List(Of ClsGravAblesung)
    Private _inhaltChanged As Boolean = False
    Public ReadOnly Property Inhaltchanged As Boolean
        Get
            Return _inhaltChanged
        End Get
    End Property
    ''' <summary>
    ''' Fills the grid from the given measurement file, one row per reading in file order; row i
    ''' belongs to the i-th entry of ablesungen. Only the check box column is edited, and its value
    ''' is written back to Aktiv by Speichern alone, so no cell event changes the data.
    ''' </summary>
    Public Sub New(ByVal gravdatei As clsGravdatei)
        InitializeComponent()
        Dim checkBoxAktivSpalte As New DataGridViewCheckBoxColumn
        checkBoxAktivSpalte.Name = "AktivColumn"
        checkBoxAktivSpalte.HeaderText = "Aktiv"
        dgvAblesungen.Columns.Add(checkBoxAktivSpalte)
        dgvAblesungen.Columns.Add("Fahrt", "Messfahrt")
        dgvAblesungen.Columns.Add("Geraet", "Gravimeter")
        dgvAblesungen.Columns.Add("PKZ", "PKZ")
        dgvAblesungen.Columns.Add("Uhrzeit", "Uhrzeit")
        dgvAblesungen.Columns.Add("Zaehlwerk", "Zaehlwerk")
        dgvAblesungen.Columns.Add("Zaehlscheibe", "Zaehlscheibe")
        dgvAblesungen.Columns.Add("Feedback", "Feedback")
        For Each spalte As DataGridViewColumn In dgvAblesungen.Columns
            spalte.ReadOnly = spalte IsNot checkBoxAktivSpalte
        Next
        For Each fah As clsGravFahrt In gravdatei.colFah
            For Each geraet As clsGravGerät In fah.colGeräte
                For Each mess As clsGravMessung In geraet.colMessungen
                    For Each abl As ClsGravAblesung In mess.colAblesungen
                        ' The evaluation uses a reading only when Aktiv is "1".
                        dgvAblesungen.Rows.Add(abl.Aktiv = "1", fah.bezeichnung, geraet.bezeichnung, mess.indexP,
                                               abl.UhrzeitHMS, abl.Zaehlwerk, abl.Zaehlscheibe, abl.Feedback)
                        ablesungen.Add(abl)
                    Next
                Next
            Next
        Next
    End Sub

    Private Sub btAbbrechen_Click(sender As Object, e As EventArgs) Handles btAbbrechen.Click
        _inhaltChanged = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the check boxes back to Aktiv ("1" or "0"); only a changed reading marks the content
    ''' as changed.
    ''' </summary>
    Private Sub btSpeichern_Click(sender As Object, e As EventArgs) Handles btSpeichern.Click
        dgvAblesungen.EndEdit()
        For i As Integer = 0 To ablesungen.Count - 1
            Dim aktiv As Boolean = CBool(dgvAblesungen.Rows(i).Cells("AktivColumn").Value)
            If aktiv <> (ablesungen(i).Aktiv = "1") Then
                ablesungen(i).Aktiv = If(aktiv, "1", "0")
                _inhaltChanged = True
            End If
        Next
        Me.Close()
    End Sub
End Class
