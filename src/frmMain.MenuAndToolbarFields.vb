' Declares fields for the main form: menu items, toolbar buttons and separators, a colour dialog,
' two timers, panels, labels, an embedded web browser and a link-insertion form. The partial class
' merges these fields with the form's other parts when compiled, so code in those parts can
' create, lay out and use them. Every field is declared WithEvents, so methods of this class can
' bind to its events with Handles clauses instead of AddHandler calls.
Imports dao
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls, not just this form.
    ''' </summary>
    Friend WithEvents miFontSizeLarger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFontSizeSmaller As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miLeftJustify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCenterJustify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miRightJustify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miParagraphIndents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBullets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miClearAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSelectionToPlainText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSuperscript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSubscript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFontColor As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ColorDialog keeps its last chosen Color between ShowDialog calls, so reusing this one
    ''' instance shows the previous pick again.
    ''' </summary>
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents miInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miInsertObjectLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miInsertPicture As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miForward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlToolbar As System.Windows.Forms.Panel
    Friend WithEvents tbStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents tbFileNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbFileOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBackup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbReplace As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbDuplicate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbCopyTo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbMoveTo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbForward As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' without Invoke, and it fires only while Enabled is True.
    ''' </summary>
    Friend WithEvents timQueue As System.Windows.Forms.Timer
    Friend WithEvents pnlOpenFileNotice As System.Windows.Forms.Panel
    Friend WithEvents lblOpenFileNotice As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents timWebStatus As System.Windows.Forms.Timer
    Friend WithEvents miSave As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Unlike the Friend fields, this one is Private, so only this class can reach it. Because it
    ''' is WithEvents, assigning a new frmInsertLink to it detaches the Handles bindings from the
    ''' old instance and attaches them to the new one.
    ''' </summary>
    Private WithEvents mfrmAddLink As frmInsertLink

End Class
