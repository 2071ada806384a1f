<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDrift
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDrift))
        Me.m = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mKontextPkz = New System.Windows.Forms.ToolStripMenuItem
        Me.mKontextSkala = New System.Windows.Forms.ToolStripMenuItem
        Me.RandbereichInToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mKontextDrucken = New System.Windows.Forms.ToolStripMenuItem
        Me.mKontextDatei = New System.Windows.Forms.ToolStripMenuItem
        Me.mKontextSchliessen = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.m.SuspendLayout()
        Me.SuspendLayout()
        '
        'm
        '
        Me.m.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mKontextPkz, Me.mKontextSkala, Me.RandbereichInToolStripMenuItem, Me.mKontextDrucken, Me.mKontextDatei, Me.mKontextSchliessen})
        Me.m.Name = "ContextMenuStrip1"
        Me.m.Size = New System.Drawing.Size(200, 136)
        '
        'mKontextPkz
        '
        Me.mKontextPkz.Checked = True
        Me.mKontextPkz.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mKontextPkz.Name = "mKontextPkz"
        Me.mKontextPkz.Size = New System.Drawing.Size(199, 22)
        Me.mKontextPkz.Text = "PKZ und Wertedarstellung"
        '
        'mKontextSkala
        '
        Me.mKontextSkala.Name = "mKontextSkala"
        Me.mKontextSkala.Size = New System.Drawing.Size(199, 22)
        Me.mKontextSkala.Text = "Skalenbereich in mGal"
        '
        'RandbereichInToolStripMenuItem
        '
        Me.RandbereichInToolStripMenuItem.Name = "RandbereichInToolStripMenuItem"
        Me.RandbereichInToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.RandbereichInToolStripMenuItem.Text = "Randbereich in %"
        '
        'mKontextDrucken
        '
        Me.mKontextDrucken.Name = "mKontextDrucken"
        Me.mKontextDrucken.Size = New System.Drawing.Size(199, 22)
        Me.mKontextDrucken.Text = "Drucken"
        '
        'mKontextDatei
        '
        Me.mKontextDatei.Enabled = False
        Me.mKontextDatei.Name = "mKontextDatei"
        Me.mKontextDatei.Size = New System.Drawing.Size(199, 22)
        Me.mKontextDatei.Text = "Grafik in Datei"
        '
        'mKontextSchliessen
        '
        Me.mKontextSchliessen.Name = "mKontextSchliessen"
        Me.mKontextSchliessen.Size = New System.Drawing.Size(199, 22)
        Me.mKontextSchliessen.Text = "Schließen"
        '
        'PrintDocument
        '
        '
        'PrintPreviewDialog
        '
        Me.PrintPreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog.Enabled = True
        Me.PrintPreviewDialog.Icon = CType(resources.GetObject("PrintPreviewDialog.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog.Name = "PrintPreviewDialog"
        Me.PrintPreviewDialog.Visible = False
        '
        'PrintDialog
        '
        Me.PrintDialog.UseEXDialog = True
        '
        'frmDrift
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(1092, 750)
        Me.ContextMenuStrip = Me.m
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDrift"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Drift"
        Me.m.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents m As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mKontextPkz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mKontextSkala As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mKontextDrucken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mKontextDatei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mKontextSchliessen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents RandbereichInToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
