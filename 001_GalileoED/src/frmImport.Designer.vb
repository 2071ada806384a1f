<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtQuelle = New System.Windows.Forms.TextBox()
        Me.cmdQuelle = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtZiel = New System.Windows.Forms.TextBox()
        Me.cmdZiel = New System.Windows.Forms.Button()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdSchliessen = New System.Windows.Forms.Button()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Datendatei (CG6)"
        '
        'txtQuelle
        '
        Me.txtQuelle.Location = New System.Drawing.Point(12, 33)
        Me.txtQuelle.Name = "txtQuelle"
        Me.txtQuelle.Size = New System.Drawing.Size(420, 20)
        Me.txtQuelle.TabIndex = 1
        '
        'cmdQuelle
        '
        Me.cmdQuelle.Location = New System.Drawing.Point(438, 31)
        Me.cmdQuelle.Name = "cmdQuelle"
        Me.cmdQuelle.Size = New System.Drawing.Size(30, 23)
        Me.cmdQuelle.TabIndex = 2
        Me.cmdQuelle.Text = "..."
        Me.cmdQuelle.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Messdatendatei (Galileo)"
        '
        'txtZiel
        '
        Me.txtZiel.Location = New System.Drawing.Point(12, 83)
        Me.txtZiel.Name = "txtZiel"
        Me.txtZiel.Size = New System.Drawing.Size(420, 20)
        Me.txtZiel.TabIndex = 4
        '
        'cmdZiel
        '
        Me.cmdZiel.Location = New System.Drawing.Point(438, 81)
        Me.cmdZiel.Name = "cmdZiel"
        Me.cmdZiel.Size = New System.Drawing.Size(30, 23)
        Me.cmdZiel.TabIndex = 5
        Me.cmdZiel.Text = "..."
        Me.cmdZiel.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(276, 122)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(90, 25)
        Me.cmdStart.TabIndex = 6
        Me.cmdStart.Text = "Start"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'cmdSchliessen
        '
        Me.cmdSchliessen.Location = New System.Drawing.Point(378, 122)
        Me.cmdSchliessen.Name = "cmdSchliessen"
        Me.cmdSchliessen.Size = New System.Drawing.Size(90, 25)
        Me.cmdSchliessen.TabIndex = 7
        Me.cmdSchliessen.Text = "Schließen"
        Me.cmdSchliessen.UseVisualStyleBackColor = True
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 160)
        Me.Controls.Add(Me.cmdSchliessen)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmdZiel)
        Me.Controls.Add(Me.txtZiel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdQuelle)
        Me.Controls.Add(Me.txtQuelle)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Datenimport Scintrex CG6"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtQuelle As System.Windows.Forms.TextBox
    Friend WithEvents cmdQuelle As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtZiel As System.Windows.Forms.TextBox
    Friend WithEvents cmdZiel As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents cmdSchliessen As System.Windows.Forms.Button
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents diaSave As System.Windows.Forms.SaveFileDialog
End Class
