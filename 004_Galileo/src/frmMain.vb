<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning another object to one
    ''' of these fields moves its handlers to that object. The designer maintains these control
    ''' declarations, so rename or remove controls through the designer rather than here.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' The menu items, tool buttons and other controls declared from here on are Friend, so any
    ''' code in the same assembly can reach them, not only code inside this form.
    ''' </summary>
    Friend WithEvents VerfahrenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BearbeitenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sta As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Rechennetzbild As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtArbeitsnummer As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblOrdnung As System.Windows.Forms.Label
    Friend WithEvents lblSST As System.Windows.Forms.Label
    Friend WithEvents lblHST As System.Windows.Forms.Label
    Friend WithEvents lblStufe As System.Windows.Forms.Label
    Friend WithEvents txtArbeitsname As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A TextBox Text property is always a String, so any number read from txtOrdnung, txtSST,
    ''' txtHST, txtStufe or txtmfvdA has to be parsed before use, and empty or non-numeric text must
    ''' be handled at that point.
    ''' </summary>
    Friend WithEvents txtOrdnung As System.Windows.Forms.TextBox
    Friend WithEvents txtSST As System.Windows.Forms.TextBox
    Friend WithEvents txtHST As System.Windows.Forms.TextBox
    Friend WithEvents txtStufe As System.Windows.Forms.TextBox
    Friend WithEvents txtMessdatendatei As System.Windows.Forms.TextBox
    Friend WithEvents txtPunktdatendatei As System.Windows.Forms.TextBox
    Friend WithEvents txtGeraetedatendatei As System.Windows.Forms.TextBox
    Friend WithEvents txtErgebnisdatei As System.Windows.Forms.TextBox
    Friend WithEvents txtNachweisdatei As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkNachweisdatei As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBrowseMessdatendatei As System.Windows.Forms.Button
    Friend WithEvents cmdBrowsePunktdatendatei As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseGeraetedatendatei As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseErgebnisdatei As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseNachweisdatei As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkKorrMassstab As System.Windows.Forms.CheckBox
    Friend WithEvents chkKorrDrift As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtmfvdA As System.Windows.Forms.TextBox
    ''' <summary>
    ''' RadioButtons that share a parent container are mutually exclusive by WinForms default, so
    ''' checking one of these two clears the other without extra code.
    ''' </summary>
    Friend WithEvents optAusgleichungFrei As System.Windows.Forms.RadioButton
    Friend WithEvents optAusgleichungFest As System.Windows.Forms.RadioButton
    Friend WithEvents chkAusgleichung As System.Windows.Forms.CheckBox
    Friend WithEvents chkKorrGezeiten As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBrowseGrafikdatei1 As System.Windows.Forms.Button
    Friend WithEvents txtGrafikdatei2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseGrafikdatei2 As System.Windows.Forms.Button
    Friend WithEvents GalileoImWebToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AufNeueVersionPrüfenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Dateninhalt As System.Windows.Forms.ToolStripButton
    Friend WithEvents Datentest As System.Windows.Forms.ToolStripButton
    Friend WithEvents Verfahrensgrafik As System.Windows.Forms.ToolStripButton
    Friend WithEvents Anschlusspunkte As System.Windows.Forms.ToolStripButton
    Friend WithEvents Ablesungen As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This menu item and the Rechennetzbild toolbar button are separate objects, as are the
    ''' Datentest and Verfahrensgrafik pairs below, so setting Enabled or Checked on one does not
    ''' change its partner.
    ''' </summary>
    Friend WithEvents RechennetzbildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatentestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerfahrensgrafikToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdDateienEinlesen As System.Windows.Forms.Button

    ''' <summary>
    ''' A Public instance field, so other code holding a reference to this form can read or replace
    ''' it; it is Nothing until something assigns it.
    ''' </summary>
    Public glbVerfahrensdatei As String

    ''' <summary>
    ''' Private, so only code in frmMain, across all of its partial files, can use it; it also
    ''' starts as Nothing.
    ''' </summary>
    Private Polynomdatei As String

    ''' <summary>
    ''' Public Const members of a class are implicitly Shared and are compiled into every place that
    ''' uses them, so changing a number here needs a rebuild of every assembly that reads it. The
    ''' ERG_ values run from 1 to 20 without gaps, so a loop from ERG_ARTAUSGL to ERG_TXTFEHLER
    ''' visits each of them once.
    ''' </summary>
    Public Const ERG_ARTAUSGL As Integer = 1
    Public Const ERG_MFFAKTOR As Integer = 2
    Public Const ERG_ARTMASSSTAB As Integer = 3
    Public Const ERG_ARTNIVEAU As Integer = 4
    Public Const ERG_ARTDRIFT As Integer = 5
    Public Const ERG_MASSSTAB As Integer = 6
    Public Const ERG_MFMASSSTAB As Integer = 7
    Public Const ERG_UNBMASSSTAB As Integer = 8
    Public Const ERG_UNBNIVEAU As Integer = 9
    Public Const ERG_UNBDRIFT As Integer = 10
    Public Const ERG_UNBSCHWERE As Integer = 11
    Public Const ERG_MESSUNGEN As Integer = 12
    Public Const ERG_RESTRIKTIONEN As Integer = 13
    Public Const ERG_REDUNDANZ As Integer = 14
    Public Const ERG_REDKONT As Integer = 15
    Public Const ERG_SUMMEPVVFEHL As Integer = 16
    Public Const ERG_SUMMEPVVNORM As Integer = 17
    Public Const ERG_M0 As Integer = 18
    Public Const ERG_NITERATION As Integer = 19
    Public Const ERG_TXTFEHLER As Integer = 20

    ''' <summary>
    ''' The ITER_ values also run from 1 to 4 without gaps and reuse numbers already taken by ERG_
    ''' values, so an index from one set cannot be told apart from the other by its value alone.
    ''' </summary>
    Public Const ITER_MAXWERT As Integer = 1
    Public Const ITER_BEIFAH As Integer = 2
    Public Const ITER_BEIGMS As Integer = 3
    Public Const ITER_BEIMES As Integer = 4

    ''' <summary>
    ''' Declare statements are implicitly Shared and resolve schwaus.dll and the export only on the
    ''' first call, so a missing DLL or export appears then as DllNotFoundException or
    ''' EntryPointNotFoundException. The alias is the x86 stdcall decorated name, an underscore
    ''' followed by @ and the argument byte count: eleven ByRef pointers at four bytes each give 44,
    ''' which holds only in a 32-bit process. Each ByRef Integer passes the address of a 32-bit
    ''' integer and each ByRef Double the address of an 8-byte double, so the DLL can write results
    ''' into the caller's variables; no parameter is a String, so Ansi changes no marshalling.
    ''' </summary>
    Public Declare Ansi Sub SWEINI Lib "schwaus.dll" Alias "_SWEINI@44" (ByRef inikennung As Integer, ByRef anzS As Integer, ByRef anzN As Integer, ByRef anzM As Integer, ByRef anzD As Integer, ByRef maxX As Integer, ByRef ksu As Integer, ByRef usn As Double, ByRef usa As Double, ByRef xmn As Double, ByRef fehlerkennung As Integer)

    ''' <summary>
    ''' Fourteen ByRef pointers give the 56 in the alias. Adding, removing or retyping a parameter
    ''' means changing the native routine, the byte count and this list together, because a mismatch
    ''' leaves the export unresolved or the stack unbalanced.
    ''' </summary>
    Public Declare Ansi Sub SWEAVA Lib "schwaus.dll" Alias "_SWEAVA@56" (ByRef indS As Integer, ByRef indN As Integer, ByRef indM As Integer, ByRef indD As Integer, ByRef indF As Integer, ByRef soll As Double, ByRef deltazeit As Double, ByRef beob As Double, ByRef gewicht As Double, ByRef ksu As Integer, ByRef usn As Double, ByRef usa As Double, ByRef xmn As Double, ByRef fehlerkennung As Integer)

    ''' <summary>
    ''' Six pointers give 24. The trailing fehlerkennung, like the same argument in the other
    ''' declarations, is passed ByRef, so the DLL can set a status value in the caller's variable.
    ''' </summary>
    Public Declare Ansi Sub SWERES Lib "schwaus.dll" Alias "_SWERES@24" (ByRef anzK As Integer, ByRef usn As Double, ByRef kkf As Integer, ByRef fki As Double, ByRef xmn As Double, ByRef fehlerkennung As Integer)

    ''' <summary>
    ''' Fifteen pointers give 60. Here paramindex comes after fehlerkennung, so calls must follow
    ''' this exact positional order rather than assume the status argument is always last.
    ''' </summary>
    Public Declare Ansi Sub SWELOE Lib "schwaus.dll" Alias "_SWELOE@60" (ByRef anzU As Integer, ByRef anzR As Integer, ByRef anzV As Integer, ByRef xmn As Double, ByRef usw As Double, ByRef uss As Double, ByRef usn As Double, ByRef usa As Double, ByRef ush As Double, ByRef ksh As Integer, ByRef ksu As Integer, ByRef summepvv As Double, ByRef m0 As Double, ByRef fehlerkennung As Integer, ByRef paramindex As Integer)

    ''' <summary>
    ''' Eleven pointers give 44, the same count as SWEINI but with a different parameter list, so
    ''' only the name part of the alias tells the two exports apart.
    ''' </summary>
    Public Declare Ansi Sub SWEEDU Lib "schwaus.dll" Alias "_SWEEDU@44" (ByRef indS As Integer, ByRef indN As Integer, ByRef indM As Integer, ByRef indD As Integer, ByRef indF As Integer, ByRef soll As Double, ByRef deltazeit As Double, ByRef usn As Double, ByRef usw As Double, ByRef eini As Double, ByRef fehlerkennung As Integer)

    ''' <summary>
    ''' Nineteen pointers give 76, the longest list in this class, and several of these arguments
    ''' are ByRef Double outputs that the DLL can fill in during one call.
    ''' </summary>
    Public Declare Ansi Sub SWEANA Lib "schwaus.dll" Alias "_SWEANA@76" (ByRef indS As Integer, ByRef indN As Integer, ByRef indM As Integer, ByRef indD As Integer, ByRef indF As Integer, ByRef soll As Double, ByRef deltazeit As Double, ByRef beob As Double, ByRef gewicht As Double, ByRef ksu As Integer, ByRef usn As Double, ByRef xmn As Double, ByRef drift As Double, ByRef veri As Double, ByRef ri As Double, ByRef wnvi As Double, ByRef gfli As Double, ByRef eisi As Double, ByRef fehlerkennung As Integer)

End Class
