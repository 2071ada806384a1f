Option Explicit On
Imports System.IO.Directory

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.

    Public GravPunkte As New ClsGravPunktdatei    ' hier werden sämtliche Punktdateien abgelegt
    Public GravHT As New clsGravHTdatei           ' hier die Häufigkeitstabellen
    Public GravMessung As New clsGravdatei        ' das Messdatendatei-Objekt
    Public objFah As New clsGravFahrt             ' dito
    Public objGms As New clsGravGerät             ' dito
    Public objMes As New clsGravMessung           ' dito
    Public objAbl As New ClsGravAblesung          ' dito
    Public objPkt As New clsGravPunkt             ' dito
    Public colFehler As New Collection            ' dient der Ablage von Fehlermeldungen
    Public arrProtokoll As New ArrayList          ' dient der Ablage von Protokollwerten
    Public arrNachweis As New ArrayList          ' dient der Ablage von Protokollwerten
    Public arrGrafik1 As New ArrayList          ' dient der Ablage von Grafikwerten
    Public arrGrafik2 As New ArrayList          ' dient der Ablage von Grafikwerten
    Private pictureBox1 As New PictureBox        ' dito
    Private grafik As New Form                   ' dito
    Private datenSindEingeladen = False
    ''' <summary>
    ''' VB bounds are inclusive, so erg(20) holds 21 slots, indices 0 to 20.
    ''' </summary>
    Public erg(20) As String                      ' dient der Ablage der Ergebnisse (maximal 11 Unbekannte und Kovarianzen max. 2. Grades)
    ''' <summary>
    ''' The table is 11 by 11, with indices 0 to 10.
    ''' </summary>
    Public iter(10, 10) As String		' dient der Bearbeitung mehrerer Regressionsanalysen in Serie

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally runs the base Dispose even when disposing the components throws.
        Try
            ' components is Nothing when the form has no designer components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
