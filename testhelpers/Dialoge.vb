Imports System.Reflection

''' <summary>
''' Test helper: answers the modal message boxes that the program's handlers open, so that a
''' test run never waits for a user. While a test runs, a timer on the UI thread closes every
''' open MessageBox with the next queued answer (default OK) and records its text.
''' </summary>
Public Class Dialoge
    Implements IDisposable

    Public ReadOnly Texte As New List(Of String)
    Public ReadOnly Antworten As New Queue(Of DialogResult)
    Private WithEvents uhr As New Timer With {.Interval = 50}

    Public Sub New()
        uhr.Start()
    End Sub

    Private Sub uhr_Tick(sender As Object, e As EventArgs) Handles uhr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
            Dim feld = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Texte.Add(CStr(feld.GetValue(f)))
            f.DialogResult = If(Antworten.Count > 0, Antworten.Dequeue(), DialogResult.OK)
        Next
    End Sub

    ''' <summary>Lets the form's queued events (Shown, BeginInvoke) run.</summary>
    Public Shared Sub Abarbeiten()
        For i = 1 To 20
            Application.DoEvents()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        uhr.Stop()
    End Sub
End Class
