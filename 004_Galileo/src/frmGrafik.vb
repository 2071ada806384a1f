''' <summary>
''' Window with no logic of its own beyond building its designer controls.
''' </summary>
Public Class frmGrafik
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
