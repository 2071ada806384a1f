' Draws one of two drift plots for gravity data on this form, through clsGravFahrt, chosen by art:
' a measurement-run drift for one gravimeter or a drift comparing grav1 and grav2. The caller
' fills the public fields before the form is shown. Paint, Resize and the context-menu settings
' all call Anzeigen. Menu items only change maxv, rand or PKZ and draw again. Printing passes the
' page Graphics to the same drawing calls.
Imports Microsoft.Win32
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms


Public Class frmDrift

    'Für die Druckfunktionen
    Private Declare Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal hdcSrc As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Boolean
    Private Const SRCCOPY As Integer = &HCC0020

    ''' <summary>
    ''' fah runs the drawing and is also handed to it as an argument.
    ''' </summary>
    Public fah As New clsGravFahrt
    Public mes As New clsGravdatei
    Public pkt As New ClsGravPunktdatei
    Public ht As New clsGravHTdatei
    Public colFehler As New Collection

    Public art As String
    ''' <summary>
    ''' The input prompts give maxv as the scale range in milligal and rand as the margin in
    ''' percent. Only the art 1 plot receives rand.
    ''' </summary>
    Public maxv As Double = 0.5
    Public rand As Double = 25
    Public PKZ As Boolean = True

    Public grav1 As String
    Public grav2 As String

    Private Sub Anzeigen()
        Dim grafik As Graphics
        grafik = Me.CreateGraphics
        ' art is a string compared with numbers. Any value other than 1 or 2 draws nothing.
        If art = 1 Then
            ' The tide-reduction choice is read from the options form's checkbox at every draw, so
            ' a change there shows on the next repaint.
            fah.Messfahrtdrift(colFehler, grafik, frmOptionen.chkGezeitenreduktion.Checked, Me.Width, Me.Height, fah, grav1, mes, pkt, ht, maxv, rand, PKZ)
        End If
        If art = 2 Then
            fah.Gravimeterdrift(colFehler, grafik, Me.Width, Me.Height, fah, grav1, grav2, mes, pkt, ht, maxv, PKZ)
        End If
    End Sub

    Private Sub frmDrift_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Anzeigen()
    End Sub

    Private Sub frmDrift_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Shrinking the form here raises Resize again, and that second call passes the caps and
        ' draws.
        If Me.Width > 1100 Then Me.Width = 1100
        If Me.Height > 777 Then Me.Height = 777
        Anzeigen()

    End Sub

    Private Sub mKontextSchliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mKontextSchliessen.Click
        Me.Close()
    End Sub

    Private Sub mKontextPkz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mKontextPkz.Click
        ' The check mark is toggled by hand, and PKZ follows it.
        mKontextPkz.Checked = Not mKontextPkz.Checked
        PKZ = mKontextPkz.Checked
        Anzeigen()
    End Sub

    Private Sub mKontextSkala_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mKontextSkala.Click
        Dim eingabe As String
        eingabe = InputBox("Wert in Milligal (z.B.: 0,5)", "Skalenbereich der Gragifausgabe", maxv, 50, 50)
        If IsNumeric(eingabe) Then
            ' The string converts with the current culture, so the decimal separator follows the
            ' system setting, as in the prompt's "0,5". Empty input, as on Cancel, and text that
            ' is no number keep the old value.
            maxv = eingabe
        End If
        Anzeigen()

    End Sub

    Private Sub RandbereichInToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandbereichInToolStripMenuItem.Click
        Dim eingabe As String
        eingabe = InputBox("Wert in Prozent (z.B.: 25)", "Randbereich der Gragifausgabe", rand, 50, 50)
        If IsNumeric(eingabe) Then
            rand = eingabe
        End If
        Anzeigen()

    End Sub

    Private Sub mKontextDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mKontextDrucken.Click
        ' Landscape is set before Print, which raises PrintPage. It is never told that more pages
        ' follow, so one page prints.
        Me.PrintDocument.DefaultPageSettings.Landscape = True
        Me.PrintDocument.Print()
    End Sub

    Private Sub PrintDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument.PrintPage
        Dim grafik As Graphics
        grafik = e.Graphics
        If art = 1 Then
            ' The form's width and height are used instead of the page bounds, so the paper plot
            ' has the same dimensions as the window.
            fah.Messfahrtdrift(colFehler, grafik, frmOptionen.chkGezeitenreduktion.Checked, Me.Width, Me.Height, fah, grav1, mes, pkt, ht, maxv, rand, PKZ)
        End If
        If art = 2 Then
            fah.Gravimeterdrift(colFehler, grafik, Me.Width, Me.Height, fah, grav1, grav2, mes, pkt, ht, maxv, PKZ)
        End If
    End Sub

    Private Sub mKontextDatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mKontextDatei.Click
        Beep()
    End Sub
End Class
