<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUebersichtskarte
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ehKarte = New System.Windows.Forms.Integration.ElementHost()
        Me.SuspendLayout()
        '
        'ehKarte
        '
        Me.ehKarte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ehKarte.Location = New System.Drawing.Point(0, 0)
        Me.ehKarte.Margin = New System.Windows.Forms.Padding(2)
        Me.ehKarte.Name = "ehKarte"
        Me.ehKarte.Size = New System.Drawing.Size(600, 366)
        Me.ehKarte.TabIndex = 0
        Me.ehKarte.Text = "ElementHost1"
        Me.ehKarte.Child = Nothing
        '
        'frmUebersichtskarte
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(600, 366)
        Me.Controls.Add(Me.ehKarte)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmUebersichtskarte"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Uebersichtskarte"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ehKarte As System.Windows.Forms.Integration.ElementHost
End Class
