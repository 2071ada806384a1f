Imports System.Reflection

''' <summary>
''' Test helper: answers the modal dialogs that the program's handlers open, so that a test run
''' never waits for a user. While a test runs, a timer on the UI thread closes every open
''' MessageBox with the next queued answer (else its default button) and records its text (and
''' that of an unhandled exception's dialog), types the next queued file name into a file dialog
''' and the next queued text into an InputBox (recording their titles), and runs the action
''' registered for any other modal form (by class name) each time it shows.
''' </summary>
Public Class Dialoge
    Implements IDisposable

    Public ReadOnly Texte As New List(Of String)
    Public ReadOnly Antworten As New Queue(Of DialogResult)
    Public ReadOnly Dateinamen As New Queue(Of String)
    Public ReadOnly Eingaben As New Queue(Of String)
    ''' <summary>Titles of the file dialogs and InputBoxes answered.</summary>
    Public ReadOnly Titel As New List(Of String)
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
                ' Typed into the dialog's file name box and confirmed, as the user does. While the
                ' dialog still fills its list it may ignore that: then again at the next tick.
                Dim dialog = CType(f.GetType().GetField("owner", Privat).GetValue(f), FileDialog)
                Dim feld = Function(n As String) GetType(FileDialog).GetField(n, Privat).GetValue(dialog)
                CType(feld("fileNameComboBox"), ComboBox).Text = Dateinamen.Peek()
                CType(feld("openSaveButton"), Button).PerformClick()
                If dialog.FileName <> Dateinamen.Peek() Then Continue For
                Merken(f)
                Titel.Add(dialog.Title)
                Dateinamen.Dequeue()
            ElseIf f.GetType() Is GetType(Form) AndAlso Eingaben.Count > 0 AndAlso f.Controls.OfType(Of TextBox).Any() Then
                ' An InputBox.
                Merken(f)
                Titel.Add(f.Text)
                f.Controls.OfType(Of TextBox).First().Text = Eingaben.Dequeue()
                f.DialogResult = DialogResult.OK
            ElseIf Bei.ContainsKey(name) Then
                Merken(f)
                ' Run after this tick, so that the timer answers the dialogs the action opens.
                Dim aktion = Bei(name)
                f.BeginInvoke(Sub()
                                  Try
                                      aktion(f)
                                  Catch ex As Exception
                                      Texte.Add("Ausnahme: " & ex.ToString())
                                      f.Close()
                                  End Try
                              End Sub)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A form answered is left alone until it is hidden or closed: Mono may keep a closed modal
    ''' form Visible, and shows the same form again for the next ShowDialog.
    ''' </summary>
    Private Sub Merken(f As Form)
        erledigt.Add(f)
        RemoveHandler f.VisibleChanged, AddressOf Freigeben
        AddHandler f.VisibleChanged, AddressOf Freigeben
        RemoveHandler f.FormClosed, AddressOf Freigeben
        AddHandler f.FormClosed, AddressOf Freigeben
    End Sub

    Private Sub Freigeben(sender As Object, e As EventArgs)
        Dim f = CType(sender, Form)
        If TypeOf e Is FormClosedEventArgs OrElse Not f.Visible Then erledigt.Remove(f)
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
