' Shows every point of a ClsGravPunktdatei in a grid for editing, with a check box column for the
' ap flag. The constructor first copies each point into zwischenSpeicher with FelderKopieren. It
' then fills one row per point and only after that hooks CellValueChanged. From then on, every
' cell change writes all rows back into the points in collection order, so row i and point i must
' stay paired. Abbrechen copies the saved copies back, Speichern keeps the edits already written
' into the points, and Inhaltchanged tells the caller whether edits remain.
Imports System.Globalization

Public Class frmAnschlusspunkt
    Private zwischenSpeicher() As clsGravPunkt
    Private gravPunktdatei As ClsGravPunktdatei
    ''' <summary>
    ''' Set by CellValueChanged and reset by Abbrechen; exposed read-only through Inhaltchanged.
    ''' </summary>
    Private _inhaltChanged As Boolean = False
    Public ReadOnly Property Inhaltchanged As Boolean
        Get
            Return _inhaltChanged
        End Get
    End Property
    Public Sub New(ByVal punktdatei As ClsGravPunktdatei)
        InitializeComponent()
        ' The upper bound is Count, so the array has one slot more than there are points; the loop
        ' fills indices 0 to Count-1.
        ReDim Preserve zwischenSpeicher(punktdatei.colGravPunkte.Count)
        Dim i As Integer = 0
        ' Each slot holds a copy of its point, so Abbrechen can restore what the edits changed.
        For Each grpunkt As clsGravPunkt In punktdatei.colGravPunkte
            zwischenSpeicher(i) = New clsGravPunkt
            FelderKopieren(grpunkt, zwischenSpeicher(i))
            i += 1
        Next
        gravPunktdatei = punktdatei
        Dim checkBoxApSpalte As New DataGridViewCheckBoxColumn
        Dim textBoxPkzSpalte As New DataGridViewTextBoxColumn
        checkBoxApSpalte.Name = "ApColumn"
        checkBoxApSpalte.HeaderText = "AP"
        textBoxPkzSpalte.Name = "PKZColumn"
        textBoxPkzSpalte.HeaderText = "PKZ"
        dgvPunktdaten.Columns.Add(textBoxPkzSpalte)
        dgvPunktdaten.Columns.Add(checkBoxApSpalte)
        dgvPunktdaten.Columns.Add("PST", "Punktstatus")
        dgvPunktdaten.Columns.Add("LST", "Lagestatus")
        dgvPunktdaten.Columns.Add("geogrBreite", "Geogr. Breite")
        dgvPunktdaten.Columns.Add("geogrLaenge", "Geogr. Laenge")
        dgvPunktdaten.Columns.Add("HST", "Hoehenstatus")
        dgvPunktdaten.Columns.Add("Hohe", "Hoehenwert")
        dgvPunktdaten.Columns.Add("SST", "Schwerestatus")
        dgvPunktdaten.Columns.Add("Schwere", "Schwerewert")
        dgvPunktdaten.Columns.Add("Gradient", "Freiluftgradiente")
        dgvPunktdaten.Columns.Add("hoehendifferenz", "Hoehendifferenz")
        dgvPunktdaten.Columns.Add("Name", "Name")
        ' Thirteen values, one per column; the AP cell gets a Boolean, which Mono's check box shows.
        Dim rowData(12) As Object
        For Each grpunkt As clsGravPunkt In punktdatei.colGravPunkte
            rowData(0) = grpunkt.pkz
            ' ap is compared with the text "1"; any other value, including an empty one, leaves
            ' the box unchecked.
            If grpunkt.ap = "1" Then
                rowData(1) = True
            Else
                rowData(1) = False
            End If
            rowData(2) = grpunkt.pst
            rowData(3) = grpunkt.lst
            rowData(4) = grpunkt.strBreite
            rowData(5) = grpunkt.strLaenge
            rowData(6) = grpunkt.hst
            ' Invariant culture always writes a point as decimal separator, whatever the system
            ' locale, which Val reads back later; the height is shown even when it is 0.
            rowData(7) = grpunkt.hoehe.ToString(CultureInfo.InvariantCulture)
            rowData(8) = grpunkt.sst
            ' Gravity is shown only when h_schwere is 1 and the value is nonzero; otherwise the
            ' cell is empty, and Val("") later writes 0 back, so schwere 0 becomes "" and returns
            ' as 0.
            If grpunkt.h_schwere = 1 Then
                If grpunkt.schwere <> 0 Then
                    rowData(9) = grpunkt.schwere.ToString(CultureInfo.InvariantCulture)
                Else
                    rowData(9) = ""
                End If
            Else
                rowData(9) = ""
            End If
            If grpunkt.g_schwere = 1 Then
                If grpunkt.gradiente <> 0 Then
                    rowData(10) = grpunkt.gradiente.ToString(CultureInfo.InvariantCulture)
                Else
                    rowData(10) = ""
                End If
            Else
                rowData(10) = ""
            End If
            ' As with gravity and gradient, a zero difference shows as an empty cell and reads
            ' back as 0.
            If grpunkt.dh <> 0 Then
                rowData(11) = grpunkt.dh.ToString(CultureInfo.InvariantCulture)
            Else
                rowData(11) = ""
            End If
            rowData(12) = grpunkt.name
            dgvPunktdaten.Rows.Add(rowData)
        Next
        ' Joined only now: Mono's grid raises CellValueChanged while the rows above are added.
        AddHandler dgvPunktdaten.CellValueChanged, AddressOf dgvPunktdaten_CellValueChanged
    End Sub

    Private Sub btAbbrechen_Click(sender As Object, e As EventArgs) Handles btAbbrechen.Click
        Dim i As Integer = 0
        ' Relies on colGravPunkte enumerating the same points in the same order as in the
        ' constructor, so point i meets saved copy i.
        For Each grpunkt As clsGravPunkt In gravPunktdatei.colGravPunkte
            FelderKopieren(zwischenSpeicher(i), grpunkt)
            i += 1
        Next
        ' Reports no change even after edits, since the points now hold their saved values again.
        _inhaltChanged = False
        Me.Close()
    End Sub

    ''' <summary>Copies every field of one point to another.</summary>
    Private Shared Sub FelderKopieren(von As clsGravPunkt, nach As clsGravPunkt)
        ' GetFields() without binding flags returns only public fields, so state held in
        ' non-public fields is not copied.
        For Each feld In GetType(clsGravPunkt).GetFields()
            feld.SetValue(nach, feld.GetValue(von))
        Next
    End Sub

    Private Sub btSpeichern_Click(sender As Object, e As EventArgs) Handles btSpeichern.Click
        ' Edits already reached the points through CellValueChanged, so closing is all that is
        ' needed; _inhaltChanged keeps its value.
        Me.Close()
    End Sub

    Private Sub btAlleAuswaehlen_Click(sender As Object, e As EventArgs) Handles btAlleAuswaehlen.Click
        For Each row As DataGridViewRow In dgvPunktdaten.Rows
            ' Each assignment raises CellValueChanged, which rewrites all points from the grid, so
            ' this happens once per row.
            row.Cells("ApColumn").Value = True
        Next
    End Sub

    Private Sub btAlleAbwaehlen_Click(sender As Object, e As EventArgs) Handles btAlleAbwaehlen.Click

        For Each row As DataGridViewRow In dgvPunktdaten.Rows
            row.Cells("ApColumn").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Rewrites every point from every row, not just the edited cell. A cleared cell holds
    ''' DBNull, which Convert.ToString turns into "".
    ''' </summary>
    Private Sub dgvPunktdaten_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        Dim i As Integer = 0
        For Each grpunkt As clsGravPunkt In gravPunktdatei.colGravPunkte
            grpunkt.pkz = Convert.ToString(dgvPunktdaten.Rows(i).Cells(0).Value)
            ' The AP cell holds a Boolean, whose ToString gives "True" or "False"; only "True"
            ' sets ap to 1.
            If dgvPunktdaten.Rows(i).Cells(1).Value.ToString() = "True" Then
                grpunkt.ap = 1
            Else
                grpunkt.ap = 0
            End If
            grpunkt.pst = Convert.ToString(dgvPunktdaten.Rows(i).Cells(2).Value)
            grpunkt.lst = Convert.ToString(dgvPunktdaten.Rows(i).Cells(3).Value)
            grpunkt.strBreite = Convert.ToString(dgvPunktdaten.Rows(i).Cells(4).Value)
            grpunkt.strLaenge = Convert.ToString(dgvPunktdaten.Rows(i).Cells(5).Value)
            grpunkt.hst = Convert.ToString(dgvPunktdaten.Rows(i).Cells(6).Value)
            ' Val stops at the first character it cannot read, so a decimal comma becomes a point
            ' first: "9,81" gives 9.81, as "9.81" does.
            grpunkt.hoehe = Val(Convert.ToString(dgvPunktdaten.Rows(i).Cells(7).Value).Replace(",", "."))
            grpunkt.sst = Convert.ToString(dgvPunktdaten.Rows(i).Cells(8).Value)
            ' Replace changes every comma, so "1.234,5" becomes "1.234.5" and Val stops at the
            ' second point, returning 1.234.
            grpunkt.schwere = Val(Convert.ToString(dgvPunktdaten.Rows(i).Cells(9).Value).Replace(",", "."))
            grpunkt.gradiente = Val(Convert.ToString(dgvPunktdaten.Rows(i).Cells(10).Value).Replace(",", "."))
            grpunkt.dh = Val(Convert.ToString(dgvPunktdaten.Rows(i).Cells(11).Value).Replace(",", "."))
            grpunkt.name = Convert.ToString(dgvPunktdaten.Rows(i).Cells(12).Value)
            i += 1
        Next
        ' Set after any cell change, even one that leaves every value as it was.
        _inhaltChanged = True
    End Sub
End Class
