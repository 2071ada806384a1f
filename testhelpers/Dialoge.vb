Imports System.Reflection

''' <summary>
''' Test helper: answers the modal dialogs that the program's handlers open, so that a test run
''' never waits for a user. While a test runs, a timer on the UI thread closes every open
''' MessageBox with the next queued answer (else its default button) and records its text (and
''' that of an unhandled exception's dialog), hands
''' a file dialog the next queued file name, and runs the action registered for any other modal
''' form (by class name) each time it shows.

''' </summary>
Public Class Dialoge
    Implements IDisposable

    Public ReadOnly Texte As New List(Of String)
    Public ReadOnly Antworten As New Queue(Of DialogResult)
    Public ReadOnly Dateinamen As New Queue(Of String)
    Public ReadOnly Bei As New Dictionary(Of String, Action(Of Form))
    ''' <summary>Forms shown again after Close, which Mono leaves out of Application.OpenForms.</summary>
    Public ReadOnly Weitere As New List(Of Form)
    Private ReadOnly erledigt As New List(Of Form)
    Private WithEvents uhr As New Timer With {.Interval = 50}
    Private Const Privat As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New()
        uhr.Start()
    End Sub

    Private Sub uhr_Tick(sender As Object, e As EventArgs) Handles uhr.Tick
        erledigt.RemoveAll(Function(f) Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).Union(Weitere).ToList()
            If Not f.Visible OrElse Not f.Modal OrElse erledigt.Contains(f) Then Continue For
            Dim name = f.GetType().Name
            If name = "MessageBoxForm" Then
                Texte.Add(CStr(f.GetType().GetField("msgbox_text", Privat).GetValue(f)))
                If Antworten.Count > 0 Then
                    f.DialogResult = Antworten.Dequeue()
                ElseIf f.AcceptButton IsNot Nothing Then
                    f.AcceptButton.PerformClick()
                Else
                    f.DialogResult = DialogResult.OK
                End If
            ElseIf name = "ThreadExceptionDialog" Then
                ' An exception that a handler did not catch: recorded, then "Continue".
                Texte.Add("Ausnahme: " & String.Join(" ", Alle(f).Select(Function(c) c.Text)))
                f.DialogResult = DialogResult.Cancel
            ElseIf name = "DialogForm" AndAlso Dateinamen.Count > 0 Then
                erledigt.Add(f)
                Dim feld = Alle(f).OfType(Of ComboBox).First(Function(c) c.Parent Is f AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                feld.Text = Dateinamen.Dequeue()
                Dim ok = CType(f.AcceptButton, Button)
                ok.PerformClick()
            ElseIf Bei.ContainsKey(name) Then
                erledigt.Add(f)
                AddHandler f.FormClosed, Sub() erledigt.Remove(f)
                Try
                    Bei(name)(f)
                Catch ex As Exception
                    Texte.Add("Ausnahme: " & ex.ToString())
                    f.Close()
                End Try
            End If
        Next
    End Sub

    Private Shared Iterator Function Alle(c As Control) As IEnumerable(Of Control)
        For Each k As Control In c.Controls
            Yield k
            For Each u In Alle(k)
                Yield u
            Next
        Next
    End Function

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
