<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAblesungen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btAbbrechen = New System.Windows.Forms.Button()
        Me.btSpeichern = New System.Windows.Forms.Button()
        Me.dgvAblesungen = New System.Windows.Forms.DataGridView()
        CType(Me.dgvAblesungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btAbbrechen
        '
        Me.btAbbrechen.Location = New System.Drawing.Point(648, 415)
        Me.btAbbrechen.Name = "btAbbrechen"
        Me.btAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.btAbbrechen.TabIndex = 0
        Me.btAbbrechen.Text = "Abbrechen"
        Me.btAbbrechen.UseVisualStyleBackColor = True
        '
        'btSpeichern
        '
        Me.btSpeichern.Location = New System.Drawing.Point(567, 415)
        Me.btSpeichern.Name = "btSpeichern"
        Me.btSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btSpeichern.TabIndex = 1
        Me.btSpeichern.Text = "Speichern"
        Me.btSpeichern.UseVisualStyleBackColor = True
        '
        'dgvAblesungen
        '
        Me.dgvAblesungen.AllowUserToAddRows = False
        Me.dgvAblesungen.AllowUserToDeleteRows = False
        Me.dgvAblesungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAblesungen.Location = New System.Drawing.Point(12, 0)
        Me.dgvAblesungen.Name = "dgvAblesungen"
        Me.dgvAblesungen.Size = New System.Drawing.Size(711, 409)
        Me.dgvAblesungen.TabIndex = 4
        '
        'frmAblesungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(735, 453)
        Me.Controls.Add(Me.dgvAblesungen)
        Me.Controls.Add(Me.btSpeichern)
        Me.Controls.Add(Me.btAbbrechen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAblesungen"
        Me.Text = "Ablesungen"
        CType(Me.dgvAblesungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btAbbrechen As Button
    Friend WithEvents btSpeichern As Button
    Friend WithEvents dgvAblesungen As DataGridView
End Class
