' Plots the drift of one run, a key of the [Messfahrten] section of an INI-style file: a drift
' polynomial as a line, and each station as a point labelled with its point number and its v
' value. The constructor reads the section's keys into cmbMessfahrt and selects the first, which
' raises TextChanged and runs Darstellen. cmdStart and any later text change redraw the same way.
' Darstellen fills anzahlST, pkz, verb and the reused series punkte and punkteVerbesserung, and
' the two label methods read these, so they must run after it. A chart context menu toggles either
' label set, saves the chart as a bitmap or prints it on one page.
#Region "Imports"

Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting
#End Region


Public Class frmMessfahrtdrift

#Region "Deklarationen"

    ''' <summary>
    ''' Number of stations in the run drawn last. The label methods loop over this many points, so
    ''' it must match the point count of punkte and punkteVerbesserung; while it is 0, toggling
    ''' labels changes nothing.
    ''' </summary>
    Private anzahlST As Integer

    ''' <summary>
    ''' Created once and reused for every redraw: Darstellen clears their points and adds them to
    ''' the chart again, and the label methods index their points by station.
    ''' </summary>
    Private punkte As New Series
    Private punkteVerbesserung As New Series
    Private Const maxPunkte = 100
    ''' <summary>
    ''' Point number and v per station, indexed from 0, kept as fields because the label methods
    ''' reread them on every toggle. With maxPunkte at 100 the arrays have indices 0 to 100, room
    ''' for 101 stations.
    ''' </summary>
    Private pkz(maxPunkte) As Double
    Private verb(maxPunkte) As Double
    Private _datei As String

    Private chartMenu As New ContextMenuStrip
    Private chartMenuPunktnummer As New ToolStripMenuItem("Punktnummer")
    Private chartMenuVerbesserung As New ToolStripMenuItem("Verbesserung")
    Private chartMenuDatei As New ToolStripMenuItem("Datei")
    Private chartMenuDrucken As New ToolStripMenuItem("Drucken")

    ''' <summary>
    ''' True hides the matching labels, and the menu check mark is kept as its inverse, so a checked
    ''' item means its labels are shown.
    ''' </summary>
    Private punktkennzeichenAktiv As Boolean = False
    Private verbesserungAktiv As Boolean = False

#End Region

#Region "Init"

    Public Sub New(ByVal datei As String)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _datei = datei
        DateiLesen(datei)
    End Sub

#End Region

#Region "Formfunktionen"

    ''' <summary>
    ''' Both check marks start set because both flags start False, which means labels are shown.
    ''' </summary>
    Private Sub frmMessfahrtdrift_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler chartMenuPunktnummer.Click, AddressOf chartMenuPunktnummer_Click
        chartMenuPunktnummer.Checked = True
        AddHandler chartMenuVerbesserung.Click, AddressOf chartMenuVerbesserung_Click
        chartMenuVerbesserung.Checked = True

        AddHandler chartMenuDatei.Click, AddressOf chartMenuDatei_Click
        AddHandler chartMenuDrucken.Click, AddressOf chartMenuDrucken_Click
    End Sub

    ''' <summary>
    ''' The menu opens at the release point, given in chart coordinates.
    ''' </summary>
    Private Sub Chart_Click_Right(sender As Object, e As MouseEventArgs) Handles Chart1.MouseUp
        If e.Button = MouseButtons.Right Then
            chartMenu.Items.Add(chartMenuPunktnummer)
            chartMenu.Items.Add(chartMenuVerbesserung)
            chartMenu.Items.Add(chartMenuDatei)
            chartMenu.Items.Add(chartMenuDrucken)
            Chart1.ContextMenuStrip = chartMenu
            Chart1.ContextMenuStrip.Show(Chart1, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Flips the flag, sets the check mark to its opposite, and relabels every current point.
    ''' </summary>
    Private Sub chartMenuPunktnummer_Click(sender As Object, e As EventArgs)
        punktkennzeichenAktiv = Not punktkennzeichenAktiv
        If punktkennzeichenAktiv Then chartMenuPunktnummer.Checked = False Else chartMenuPunktnummer.Checked = True
        BeschriftungPunktkennzeichen()
    End Sub

    Private Sub chartMenuVerbesserung_Click(sender As Object, e As EventArgs)
        verbesserungAktiv = Not verbesserungAktiv
        If verbesserungAktiv Then chartMenuVerbesserung.Checked = False Else chartMenuVerbesserung.Checked = True
        BeschriftungVerbesserungen()
    End Sub

    Private Sub chartMenuDatei_Click(sender As Object, e As EventArgs)
        Dim dlgDatei As New SaveFileDialog
        dlgDatei.InitialDirectory = "C:\"
        dlgDatei.Filter = "BMP-Dateien (*.bmp)|*.bmp"
        dlgDatei.FilterIndex = 1
        Dim datei As String = ""
        If dlgDatei.ShowDialog = Windows.Forms.DialogResult.OK Then
            datei = dlgDatei.FileName
        End If
        ' The bitmap is rendered even when the dialog is cancelled, but it is written only if a
        ' file was chosen. SaveFileDialog accepts a new file name, and asks before an existing file
        ' is overwritten.
        Dim bmp As New Bitmap(Chart1.Width, Chart1.Height)
        Chart1.DrawToBitmap(bmp, New Rectangle(0, 0, Chart1.Width, Chart1.Height))
        If datei <> "" Then
            bmp.Save(datei)
        End If
    End Sub

    ''' <summary>
    ''' The page itself is drawn by PrintPageHandler.
    ''' </summary>
    Private Sub chartMenuDrucken_Click(sender As Object, e As EventArgs)
        Dim dlg As New PrintDialog
        Dim dok As New PrintDocument
        dok.DefaultPageSettings.Color = True
        AddHandler dok.PrintPage, AddressOf PrintPageHandler
        ' Linked, so the printer chosen in the dialog is the one dok prints on.
        dlg.Document = dok

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            dok.Print()
        End If
    End Sub

    ''' <summary>
    ''' Renders the chart at its on-screen size and stretches that image over the page's visible
    ''' area, so the aspect ratio follows the page rather than the chart.
    ''' </summary>
    Private Sub PrintPageHandler(sender As Object, e As PrintPageEventArgs)
        Dim bmp As New Bitmap(Chart1.Width, Chart1.Height, Imaging.PixelFormat.Format32bppRgb)
        Chart1.DrawToBitmap(bmp, New Rectangle(0, 0, Chart1.Width, Chart1.Height))
        e.Graphics.DrawImage(bmp, e.Graphics.VisibleClipBounds)
        e.HasMorePages = False
    End Sub

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' A missing file leaves the combo box and the chart empty, with no message.
    ''' </summary>
    Private Sub DateiLesen(ByVal datei As String)
        If Not IO.File.Exists(datei) Then
            Exit Sub
        End If

        Dim messfahrten() As String = ReadIniSectionKeys("Messfahrten", datei)

        cmbMessfahrt.Items.Clear()
        cmbMessfahrt.Items.AddRange(messfahrten)
        ' Setting Text raises cmbMessfahrt_TextChanged, so the first run is drawn here, while the
        ' constructor is still running and before Load. A section without keys draws nothing.
        If messfahrten.Length = 0 Then Exit Sub
        cmbMessfahrt.Text = CStr(cmbMessfahrt.Items(0))
    End Sub

    ''' <summary>
    ''' Collects, in file order and with duplicates kept, the trimmed text before the first '=' of
    ''' each line inside the named section. A trimmed line starting with '[' and ending with ']' is
    ''' a header, matched case-insensitively, and any other header ends the section. Example:
    ''' '[messfahrten]' followed by 'MF1 = 2,0.5' yields 'MF1'.
    ''' </summary>
    Private Function ReadIniSectionKeys(ByVal section As String, ByVal filePath As String) As String()
        Dim lines() As String = IO.File.ReadAllLines(filePath)
        Dim keys As New List(Of String)
        Dim inSection As Boolean = False

        For Each line As String In lines
            If line.Trim().StartsWith("[") AndAlso line.Trim().EndsWith("]") Then
                inSection = String.Compare(line.Trim(), $"[{section}]", StringComparison.OrdinalIgnoreCase) = 0
            ElseIf inSection AndAlso line.Contains("=") Then
                ' Annahme: keys und values getrennt durch "="
                keys.Add(line.Split("="c)(0).Trim())
            End If
        Next

        Return keys.ToArray()
    End Function

    Private Sub Darstellen(ByVal datei As String, ByVal font As Font)
        Dim skalierungsbereich As Double

        ' If the box fails to parse, a message is shown and the chart is left as it was.
        If Not Double.TryParse(txtYAchse.Text, skalierungsbereich) Then
            MessageBox.Show("'" & txtYAchse.Text & "' ist keine Gleitkommazahl")
            Exit Sub
        End If

        Chart1.Titles.Clear()

        ' The Y axis is symmetric around zero: '0.5' gives -0.5 to 0.5. Points are turned into
        ' commas before parsing, as for every field below.
        Chart1.ChartAreas(0).AxisY.Minimum = Double.Parse(txtYAchse.Text.Replace("."c, ","c)) * -1
        Chart1.ChartAreas(0).AxisY.Maximum = Double.Parse(txtYAchse.Text.Replace("."c, ","c))
        Chart1.ChartAreas(0).AxisY.Title = "mGal"
        Chart1.ChartAreas(0).AxisX.Title = "Uhrzeit"

        Chart1.ChartAreas(0).AxisY.TitleFont = font
        Chart1.ChartAreas(0).AxisX.TitleFont = font

        ' This removes punkte and punkteVerbesserung from the chart, so adding the same series objects again
        ' further down does not collide.
        Chart1.Series.Clear()

        Dim daten As New List(Of String)
        Dim zeit(maxPunkte), schwere(maxPunkte) As Double
        Dim drift(10) As Double
        Dim polynomgrad As Integer
        Dim intervall As Double
        Dim i As Integer
        Dim minzeit As Double = 999999999
        Dim maxzeit As Double = 0
        Dim minS As Double
        Dim maxS As Double

        Dim lst As New List(Of String)
        lst.Clear()

        ' The run's value is a comma-separated list, so decimals inside a field are written with a
        ' point. Layout: degree, interval, three drift coefficients, then four fields per station:
        ' point number, time, schwere value, v.
        daten.AddRange(Globales.IniMF.Read("Messfahrten", cmbMessfahrt.Text, "", datei).Split(","c))
        ' A text typed into the combo that is no key gives one empty field: nothing to draw until
        ' the text names a run with its 5 header fields and at least one station.
        If daten.Count < 9 Then Exit Sub

        ' Fields that fail to parse stay 0. The degree is capped at 3 from above and feeds only
        ' the title; the curve below always uses all three coefficients, with drift(0) fixed at 0.
        Integer.TryParse(daten(0).Replace("."c, ","c), polynomgrad)
        If polynomgrad > 3 Then polynomgrad = 3
        Double.TryParse(daten(1).Replace("."c, ","c), intervall)
        drift(0) = 0
        Double.TryParse(daten(2).Replace("."c, ","c), drift(1))
        Double.TryParse(daten(3).Replace("."c, ","c), drift(2))
        Double.TryParse(daten(4).Replace("."c, ","c), drift(3))

        ' Example: 13 fields give (13 - 5) / 4 = 2 stations, read from daten(5..8) and
        ' daten(9..12).
        anzahlST = (daten.Count - 5) / 4

        ' schwere(0) must keep its raw value through the whole loop, because each later station
        ' subtracts it; it is zeroed only afterwards. Example: 980.12 and 980.47 become 0 and
        ' 0.35.
        For i = 1 To anzahlST
            Double.TryParse(daten(i * 4 + 1).Replace("."c, ","c), pkz(i - 1))
            Double.TryParse(daten(i * 4 + 2).Replace("."c, ","c), zeit(i - 1))
            Double.TryParse(daten(i * 4 + 3).Replace("."c, ","c), schwere(i - 1))
            Double.TryParse(daten(i * 4 + 4).Replace("."c, ","c), verb(i - 1))

            'ACHTUNG: Anfangszeitpunkt und -wert auf null setzen!
            If i > 1 Then schwere(i - 1) = schwere(i - 1) - schwere(0)
            ' The range covers every station, not just the first and last.
            If zeit(i - 1) < minzeit Then minzeit = zeit(i - 1)
            If zeit(i - 1) > maxzeit Then maxzeit = zeit(i - 1)
        Next
        'Sammeln der Punktkennzeichen ohne Duplikate
        For i = 1 To anzahlST
            If lst.IndexOf(pkz(i - 1)) < 0 Then lst.Add(pkz(i - 1))
        Next

        'ACHTUNG: Anfangszeitpunkt und -wert auf null setzen!
        schwere(0) = 0
        ' One unit of margin on each side, then rounded outward: times 8.25 to 11.6 give an X axis
        ' from 7 to 13 with a step of 1.
        minS = minzeit - 1
        maxS = maxzeit + 1

        Dim driftkurve As New Series
        driftkurve.ChartType = SeriesChartType.Line

        'Driftkurve zeichnen
        For t As Double = zeit(0) To zeit(anzahlST - 1) Step 0.01
            Dim deltaT As Double = (t - zeit(0)) / 24
            Dim driftwert As Double = -(drift(3) * deltaT * deltaT * deltaT + drift(2) * deltaT * deltaT + drift(1) * deltaT + drift(0))
            driftkurve.Points.AddXY(t, driftwert)
        Next
        Chart1.Series.Add(driftkurve)

        With Chart1.ChartAreas(0)
            .AxisX.IntervalAutoMode = IntervalAutoMode.FixedCount
            .AxisX.Interval = 1
            .AxisX.Minimum = Math.Floor(minS)
            .AxisX.Maximum = Math.Ceiling(maxS)
            .BorderDashStyle = ChartDashStyle.Dash
        End With

        ' Clearing first keeps point i aligned with station i, which the label methods rely on.
        punkte.Points.Clear()
        punkteVerbesserung.Points.Clear()
        punkte.ChartType = SeriesChartType.Point
        punkte.SmartLabelStyle.IsMarkerOverlappingAllowed = False
        punkte.SmartLabelStyle.MovingDirection = LabelAlignmentStyles.Bottom
        punkte.BorderColor = Color.White

        ' Since schwere(0) is 0, the first station plots at its v alone.
        For i = 0 To anzahlST - 1
            ' punkteVerbesserung sits on the same positions with transparent markers, so it only carries the
            ' v labels next to the point-number labels of punkte.
            punkte.Points.AddXY(zeit(i), verb(i) - schwere(i))
            punkteVerbesserung.Points.AddXY(zeit(i), verb(i) - schwere(i))
            punkte.Points(i).Color = Color.Red
            punkte.Points(i).MarkerSize = 10
            punkte.Points(i).MarkerStyle = MarkerStyle.Circle
            punkteVerbesserung.Points(i).Color = Color.Transparent
        Next

        punkte.Font = font
        punkteVerbesserung.Font = font
        Chart1.Series.Add(punkte)
        Chart1.Series.Add(punkteVerbesserung)
        ' Covers the drift curve as well as both point series.
        For Each sr As Series In Chart1.Series
            sr.IsVisibleInLegend = False
        Next

        ' Applies the current toggle state to the new points, so hidden labels stay hidden across
        ' redraws.
        BeschriftungPunktkennzeichen()
        BeschriftungVerbesserungen()

        Dim polynomgradtext As String = ""
        ' Degrees other than 1 to 3, such as 0 from an unparsable field, get no word.
        If polynomgrad = 1 Then polynomgradtext = " = Linear" Else If polynomgrad = 2 Then polynomgradtext = " = Quadratisch" Else If polynomgrad = 3 Then polynomgradtext = " = Kubisch"

        Chart1.Titles.Add("Galileo (v" & My.Application.Info.Version.ToString & "), Messfahrtdrift: " & cmbMessfahrt.Text & ", Polynomgrad " & polynomgrad & polynomgradtext & ", Skalenbereich: +/-" & txtYAchse.Text & " mGal")
        Chart1.Titles(0).Font = font
    End Sub

    Private Sub BeschriftungPunktkennzeichen()
        For i As Integer = 0 To anzahlST - 1
            If punktkennzeichenAktiv Then
                punkte.Points(i).Label = ""
            Else
                punkte.Points(i).Label = pkz(i)
                ' The point number sits above the marker for v >= 0 and below it otherwise;
                ' BeschriftungVerbesserungen places the v label on the opposite side.
                If verb(i) >= 0 Then _
                    punkte.Points(i).CustomProperties = "LabelStyle=Top" _
                Else _
                    punkte.Points(i).CustomProperties = "LabelStyle=Bottom"
            End If
        Next
    End Sub

    Private Sub BeschriftungVerbesserungen()
        For i As Integer = 0 To anzahlST - 1
            If verbesserungAktiv Then
                punkteVerbesserung.Points(i).Label = ""
            Else
                punkteVerbesserung.Points(i).Label = "v = " & verb(i).ToString
                ' The colour shows the sign: blue for v >= 0, red below zero.
                If verb(i) >= 0 Then
                    punkteVerbesserung.Points(i).CustomProperties = "LabelStyle=Bottom"
                    punkteVerbesserung.Points(i).LabelForeColor = Color.Blue
                Else
                    punkteVerbesserung.Points(i).LabelForeColor = Color.Red
                    punkteVerbesserung.Points(i).CustomProperties = "LabelStyle=Top"
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fires on every text change, including each keystroke typed into the combo box, and redraws
    ''' with Arial at the size in cbFontSize, the same call cmdStart_Click makes.
    ''' </summary>
    Private Sub cmbMessfahrt_TextChanged(sender As Object, e As EventArgs) Handles cmbMessfahrt.TextChanged
        Darstellen(_datei, New Font("Arial", CSng(cbFontSize.Text)))
    End Sub

    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        Darstellen(_datei, New Font("Arial", CSng(cbFontSize.Text)))
    End Sub

#End Region

End Class
