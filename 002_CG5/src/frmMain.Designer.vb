<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.txtCG5 = New System.Windows.Forms.TextBox()
        Me.txtGalileo = New System.Windows.Forms.TextBox()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdSchliessen = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdBrowseCG5 = New System.Windows.Forms.Button()
        Me.cmdBrowseGalileo = New System.Windows.Forms.Button()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSdDefault = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.chk4 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chk3 = New System.Windows.Forms.CheckBox()
        Me.chk2 = New System.Windows.Forms.CheckBox()
        Me.chk1 = New System.Windows.Forms.CheckBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.upd3 = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.upd2 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.upd1 = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtProtokoll = New System.Windows.Forms.TextBox()
        Me.cmdBrowseProtokoll = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.upd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCG5
        '
        resources.ApplyResources(Me.txtCG5, "txtCG5")
        Me.txtCG5.Name = "txtCG5"
        '
        'txtGalileo
        '
        resources.ApplyResources(Me.txtGalileo, "txtGalileo")
        Me.txtGalileo.Name = "txtGalileo"
        '
        'cmdStart
        '
        resources.ApplyResources(Me.cmdStart, "cmdStart")
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'cmdSchliessen
        '
        Me.cmdSchliessen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdSchliessen, "cmdSchliessen")
        Me.cmdSchliessen.Name = "cmdSchliessen"
        Me.cmdSchliessen.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'cmdBrowseCG5
        '
        resources.ApplyResources(Me.cmdBrowseCG5, "cmdBrowseCG5")
        Me.cmdBrowseCG5.Name = "cmdBrowseCG5"
        Me.cmdBrowseCG5.UseVisualStyleBackColor = True
        '
        'cmdBrowseGalileo
        '
        resources.ApplyResources(Me.cmdBrowseGalileo, "cmdBrowseGalileo")
        Me.cmdBrowseGalileo.Name = "cmdBrowseGalileo"
        Me.cmdBrowseGalileo.UseVisualStyleBackColor = True
        '
        'diaOpen
        '
        Me.diaOpen.FileName = "OpenFileDialog1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtSdDefault)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.chk4)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.chk3)
        Me.GroupBox1.Controls.Add(Me.chk2)
        Me.GroupBox1.Controls.Add(Me.chk1)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.upd3)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.upd2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.upd1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'txtSdDefault
        '
        resources.ApplyResources(Me.txtSdDefault, "txtSdDefault")
        Me.txtSdDefault.Name = "txtSdDefault"
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.TextBox5, "TextBox5")
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabStop = False
        '
        'chk4
        '
        resources.ApplyResources(Me.chk4, "chk4")
        Me.chk4.Checked = True
        Me.chk4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk4.Name = "chk4"
        Me.chk4.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'chk3
        '
        resources.ApplyResources(Me.chk3, "chk3")
        Me.chk3.Checked = True
        Me.chk3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk3.Name = "chk3"
        Me.chk3.UseVisualStyleBackColor = True
        '
        'chk2
        '
        resources.ApplyResources(Me.chk2, "chk2")
        Me.chk2.Checked = True
        Me.chk2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk2.Name = "chk2"
        Me.chk2.UseVisualStyleBackColor = True
        '
        'chk1
        '
        resources.ApplyResources(Me.chk1, "chk1")
        Me.chk1.Checked = True
        Me.chk1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk1.Name = "chk1"
        Me.chk1.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabStop = False
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabStop = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabStop = False
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'upd3
        '
        Me.upd3.DecimalPlaces = 3
        resources.ApplyResources(Me.upd3, "upd3")
        Me.upd3.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.upd3.Name = "upd3"
        Me.upd3.Value = New Decimal(New Integer() {50, 0, 0, 262144})
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'upd2
        '
        Me.upd2.DecimalPlaces = 3
        resources.ApplyResources(Me.upd2, "upd2")
        Me.upd2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.upd2.Name = "upd2"
        Me.upd2.Value = New Decimal(New Integer() {10, 0, 0, 196608})
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'upd1
        '
        Me.upd1.DecimalPlaces = 3
        resources.ApplyResources(Me.upd1, "upd1")
        Me.upd1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.upd1.Maximum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.upd1.Minimum = New Decimal(New Integer() {10, 0, 0, 196608})
        Me.upd1.Name = "upd1"
        Me.upd1.Value = New Decimal(New Integer() {5, 0, 0, 131072})
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'txtProtokoll
        '
        resources.ApplyResources(Me.txtProtokoll, "txtProtokoll")
        Me.txtProtokoll.Name = "txtProtokoll"
        '
        'cmdBrowseProtokoll
        '
        resources.ApplyResources(Me.cmdBrowseProtokoll, "cmdBrowseProtokoll")
        Me.cmdBrowseProtokoll.Name = "cmdBrowseProtokoll"
        Me.cmdBrowseProtokoll.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdSchliessen
        Me.Controls.Add(Me.cmdBrowseProtokoll)
        Me.Controls.Add(Me.txtProtokoll)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdBrowseGalileo)
        Me.Controls.Add(Me.cmdBrowseCG5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdSchliessen)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.txtGalileo)
        Me.Controls.Add(Me.txtCG5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.upd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCG5 As System.Windows.Forms.TextBox
    Friend WithEvents txtGalileo As System.Windows.Forms.TextBox
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents cmdSchliessen As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowseCG5 As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseGalileo As System.Windows.Forms.Button
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents diaSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents upd2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents upd1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents upd3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents chk3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtProtokoll As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents chk4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSdDefault As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseProtokoll As System.Windows.Forms.Button

End Class
