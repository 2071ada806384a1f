''' <summary>
''' Shows an information dialog whose label displays the application's product version when it
''' loads; the button closes the dialog.
''' </summary>
Public Class FrmInfo

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub FrmInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Label3.Text = "Version " & Application.ProductVersion
    End Sub
End Class
