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
            Return Path.GetDirectoryName(GetType(Programm).Assembly.Location)
        End Get
    End Property

    ''' <summary>The program folder that the build fills (out/), with the programs and libraries of stubs/.</summary>
    Public ReadOnly Property Programmordner As String
        Get
            Return Path.GetFullPath(Path.Combine(Testordner, "..", "..", "..", "..", "out"))
        End Get
    End Property
End Module
