Imports System.Reflection
Imports System.Runtime.InteropServices

''' <summary>
''' Test helper: lets GalileoED see, inside the test process, the command line, program folder and
''' settings folder it has when started as "mono GalileoED.exe [file.ms]". Mono's embedding call
''' mono_runtime_set_main_args replaces the process arguments that Environment.GetCommandLineArgs
''' (and so Application.ExecutablePath) return.
''' </summary>
Public Module Programm
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    ''' <summary>Program folder (argument 0 is GalileoED.exe in it) and the further arguments.</summary>
    Public Sub Starten(ordner As String, ParamArray argumente As String())
        Dim argv = {Path.Combine(ordner, "GalileoED.exe")}.Concat(argumente).ToArray()
        mono_runtime_set_main_args(argv.Length, argv)
    End Sub

    ''' <summary>Settings (GalileoED.ini) go to a folder of the test's own.</summary>
    Public Sub Einstellungen(ordner As String)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", ordner)
        Directory.CreateDirectory(Path.Combine(ordner, "DalsaNix Köln"))
    End Sub

    ''' <summary>The folder of the test assembly, with the example files.</summary>
    Public ReadOnly Property Testordner As String
        Get
            Return Path.GetDirectoryName(GetType(Antworten).Assembly.Location)
        End Get
    End Property

    ''' <summary>The program folder that the build fills (out/), with the stand-ins of stubs/.</summary>
    Public ReadOnly Property Programmordner As String
        Get
            Return Path.GetFullPath(Path.Combine(Testordner, "..", "..", "..", "..", "out"))
        End Get
    End Property
End Module

''' <summary>
''' Test helper: answers the program's file dialogs (queued file names, "" = Abbrechen), InputBoxes
''' (queued texts) and other modal forms (queued actions), as Dialoge does for message boxes.
''' </summary>
Public Class Antworten
    Implements IDisposable

    Public ReadOnly Dateien As New Queue(Of String)
    Public ReadOnly Eingaben As New Queue(Of String)
    Public ReadOnly Formulare As New Queue(Of Action(Of Form))
    Public ReadOnly Titel As New List(Of String)
    Private WithEvents uhr As New Timer With {.Interval = 50}

    Public Sub New()
        uhr.Start()
    End Sub

    Private Sub uhr_Tick(sender As Object, e As EventArgs) Handles uhr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' A form answered stays visible until its modal loop ends (a file dialog a while longer).
            If Not f.Visible OrElse Not f.Modal OrElse f Is beantwortet OrElse f.GetType().Name = "MessageBoxForm" Then Continue For
            Dim dateidialog = f.GetType().Name = "DialogForm"
            Dim eingabe = f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of TextBox).Any()
            If Not dateidialog AndAlso Not eingabe AndAlso Formulare.Count = 0 Then Continue For
            beantwortet = f
            RemoveHandler f.VisibleChanged, AddressOf Verborgen
            AddHandler f.VisibleChanged, AddressOf Verborgen
            If dateidialog Then
                Dim dialog = CType(f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), FileDialog)
                Dim datei = Dateien.Peek()
                If datei = "" Then
                    f.DialogResult = DialogResult.Cancel
                Else
                    ' Typed into the dialog's file name box and confirmed, as the user does. While
                    ' the dialog still fills its list it may ignore that: then again at the next tick.
                    Dim feld = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                    CType(feld("fileNameComboBox"), ComboBox).Text = datei
                    CType(feld("openSaveButton"), Button).PerformClick()
                    If dialog.FileName <> datei Then
                        beantwortet = Nothing
                        Continue For
                    End If
                End If
                Titel.Add(dialog.Title)
                Dateien.Dequeue()
            ElseIf eingabe Then
                Titel.Add(f.Text)
                f.Controls.OfType(Of TextBox).First().Text = Eingaben.Dequeue()
                f.DialogResult = DialogResult.OK
            Else
                Titel.Add(f.Text)
                Formulare.Dequeue()(f)
            End If
        Next
    End Sub

    Private beantwortet As Form

    Private Sub Verborgen(sender As Object, e As EventArgs)
        If sender Is beantwortet AndAlso Not beantwortet.Visible Then beantwortet = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        uhr.Stop()
    End Sub
End Class
