' Declares the main window of the program: the menu, status bar, four data grids, combo boxes,
' buttons and file dialogs, together with the data objects the window works on. The controls are
' declared WithEvents, so handlers in the other parts of this partial class can attach to them
' through Handles clauses. The data objects are public and created when the form is constructed,
' so other forms can read and replace them directly. The constructor builds the controls, and
' Dispose releases the component container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-control components such as the image list. Dispose releases it only when it is not
    ''' Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents m As MenuStrip
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new object to one of them moves its
    ''' Handles-bound event handlers to the new object. Setting a field to Nothing detaches those
    ''' handlers.
    ''' </summary>
    Friend WithEvents DateiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NeuToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ÖffnenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SpeichernToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SpeichernAlsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents DruckerEinstellenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BearbeitenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MessfahrtHinzufügenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MessfahrtLöschenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents MessungHinzufügenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MessungLöschenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents AblesungHinzufügenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AblesungLöschenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents MessungTestenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MessfahrtdriftToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GravimeterdriftToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents diaSave As SaveFileDialog
    Friend WithEvents diaOpen As OpenFileDialog
    ''' <summary>
    ''' The four grids and their combo boxes and buttons come in parallel groups, one per level of
    ''' the data. When adding a level, keep the naming pattern so handlers stay easy to match.
    ''' </summary>
    Friend WithEvents grdFah As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents MessfahrtBearbeitenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents pan As Panel
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdRead As Button
    Friend WithEvents cmbMes As ComboBox
    Friend WithEvents cmdMesDel As Button
    Friend WithEvents cmdMesAdd As Button
    Friend WithEvents cmdNeu As Button
    Friend WithEvents cmbGms As ComboBox
    Friend WithEvents cmdGmsEdit As Button
    Friend WithEvents cmdGmsDel As Button
    Friend WithEvents cmdGmsAdd As Button
    Friend WithEvents cmbFah As ComboBox
    Friend WithEvents cmdFahEdit As Button
    Friend WithEvents cmdFahDel As Button
    Friend WithEvents cmdFahAdd As Button
    Friend WithEvents GravimeterHinzufügenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GravimeterLöschenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GravimeterBearbeitenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents grdGms As DataGridView
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents grdMes As DataGridView
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents grdAbl As DataGridView
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents cmdCheckIn As Button
    Friend WithEvents WeiterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdAblDel As Button
    Friend WithEvents cmdAblAdd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cmdMesEdit As Button
    Friend WithEvents MessungBearbeitenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdMesTest As Button
    Friend WithEvents cmdGmsDrift As Button
    Friend WithEvents cmdFahDrift As Button
    Friend WithEvents cmdTest As Button
    Friend WithEvents ImportCG6ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ImportCG5 As ToolStripMenuItem
    Friend WithEvents ImportCG6 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripMenuItem
    Friend WithEvents OptionenToolStripMenuItem1 As ToolStripMenuItem

    ''' <summary>
    ''' Created with New at construction, so this field is never Nothing when the form opens, unless
    ''' other code assigns Nothing to it later.
    ''' </summary>
    Public GravPunkte As New ClsGravPunktdatei


    Public GravHT As New clsGravHTdatei

    'Das Objekt beinhaltet die anzuzeigende Messung
    Public GravMessung As New clsGravdatei


    ' in diesen Variablen können Objekte global gehalten werden
    Public glbFah As New clsGravFahrt
    Public glbGms As New clsGravGerät
    Public glbMes As New clsGravMessung
    Public glbAbl As New ClsGravAblesung
    ' in dieser Collection werden die Warnungen abgelegt
    Public colFehler As New Collection

    ''' <summary>
    ''' InitializeComponent must run first, because every control field stays Nothing until it has
    ''' created them. Any setup code added here belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose even if releasing the components throws.
        Try
            ' When disposing is False, the call comes from the finalizer. Managed objects such as
            ' the container must not be touched then, so they are released only on an explicit
            ' Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in both cases and releases the window handle and the child controls of the
            ' form.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
