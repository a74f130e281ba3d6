Partial Class frmMain
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.SplitPane = New System.Windows.Forms.SplitContainer()
        Me.WebBrowser = New System.Windows.Forms.WebBrowser()
        Me.lstItem = New Filer_2012.FilerListBox()
        Me.lstFolder = New Filer_2012.FilerListBox()
        Me.lstDrawer = New Filer_2012.FilerListBox()
        Me.lstCabinet = New Filer_2012.FilerListBox()
        Me.pnlGraphics = New System.Windows.Forms.Panel()
        Me.txtContents = New Filer_2012.Contents()
        Me.txtConverter = New System.Windows.Forms.RichTextBox()
        Me.tbMainMenu = New System.Windows.Forms.MenuStrip()
        Me.miFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCloseFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSaveFileAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.miBackupFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCompactFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDeleteFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRenameFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.miPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.miRecent1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecent2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecent3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecent4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecent5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecent6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecent7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecent8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecent9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecentSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.miQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopyWithoutChildren = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDuplicateItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDuplicateWithoutChildren = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.miDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopyTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMoveTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMoveToAgain = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miNewItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRenameItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.miPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.RevealUnlinkedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowLowestLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.miInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.miInsertObjectLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.miInsertPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBold = New System.Windows.Forms.ToolStripMenuItem()
        Me.miItalic = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUnderline = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSuperscript = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSubscript = New System.Windows.Forms.ToolStripMenuItem()
        Me.miStrikeOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFontColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFontSizeLarger = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFontSizeSmaller = New System.Windows.Forms.ToolStripMenuItem()
        Me.miLeftJustify = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCenterJustify = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRightJustify = New System.Windows.Forms.ToolStripMenuItem()
        Me.miParagraphIndents = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBullets = New System.Windows.Forms.ToolStripMenuItem()
        Me.miClearAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSelectionToPlainText = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFindAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFindAndReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.miForward = New System.Windows.Forms.ToolStripMenuItem()
        Me.miReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miReportConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.miGenerateReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.miManageTemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAttachTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDetachTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAttachTemplateToAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDetachTemplateFromAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAttachTemplateForAllChildren = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDetachTemplateForAllChildren = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUpdateAttachedTemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp_UsersGuide = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp_Contents = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp_KeyboardShortcuts = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp_SearchForHelpOn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.miHelpCheckForUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelpSupportOnTheWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.miHelp_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbStatusBar = New System.Windows.Forms.StatusStrip()
        Me.lblStatusText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Progress = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblTemplate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblForChildren = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusTimer = New System.Windows.Forms.Timer(Me.components)
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.timBackupTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblToolTip = New System.Windows.Forms.Label()
        Me.dlgColor = New System.Windows.Forms.ColorDialog()
        Me.pnlToolbar = New System.Windows.Forms.Panel()
        Me.tbStandard = New System.Windows.Forms.ToolStrip()
        Me.tbFileNew = New System.Windows.Forms.ToolStripButton()
        Me.tbFileOpen = New System.Windows.Forms.ToolStripButton()
        Me.tbClose = New System.Windows.Forms.ToolStripButton()
        Me.tbBackup = New System.Windows.Forms.ToolStripButton()
        Me.tbPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbFind = New System.Windows.Forms.ToolStripButton()
        Me.tbReplace = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbUndo = New System.Windows.Forms.ToolStripButton()
        Me.tbRedo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tbCut = New System.Windows.Forms.ToolStripButton()
        Me.tbPaste = New System.Windows.Forms.ToolStripButton()
        Me.tbDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.tbCopyTo = New System.Windows.Forms.ToolStripButton()
        Me.tbMoveTo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbBack = New System.Windows.Forms.ToolStripButton()
        Me.tbForward = New System.Windows.Forms.ToolStripButton()
        Me.timQueue = New System.Windows.Forms.Timer(Me.components)
        Me.pnlOpenFileNotice = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblOpenFileNotice = New System.Windows.Forms.Label()
        Me.timWebStatus = New System.Windows.Forms.Timer(Me.components)
        Me.SplitPane.Panel1.SuspendLayout()
        Me.SplitPane.Panel2.SuspendLayout()
        Me.SplitPane.SuspendLayout()
        Me.tbMainMenu.SuspendLayout()
        Me.tbStatusBar.SuspendLayout()
        Me.pnlToolbar.SuspendLayout()
        Me.tbStandard.SuspendLayout()
        Me.pnlOpenFileNotice.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitPane
        '
        Me.SplitPane.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SplitPane.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.SplitPane.Location = New System.Drawing.Point(53, 105)
        Me.SplitPane.Margin = New System.Windows.Forms.Padding(4, 4, 4, 0)
        Me.SplitPane.Name = "SplitPane"
        '
        'SplitPane.Panel1
        '
        Me.SplitPane.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.SplitPane.Panel1.Controls.Add(Me.WebBrowser)
        Me.SplitPane.Panel1.Controls.Add(Me.lstItem)
        Me.SplitPane.Panel1.Controls.Add(Me.lstFolder)
        Me.SplitPane.Panel1.Controls.Add(Me.lstDrawer)
        Me.SplitPane.Panel1.Controls.Add(Me.lstCabinet)
        Me.SplitPane.Panel1MinSize = 100
        '
        'SplitPane.Panel2
        '
        Me.SplitPane.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.SplitPane.Panel2.Controls.Add(Me.pnlGraphics)
        Me.SplitPane.Panel2.Controls.Add(Me.txtContents)
        Me.SplitPane.Panel2.Controls.Add(Me.txtConverter)
        Me.SplitPane.Panel2MinSize = 100
        Me.SplitPane.Size = New System.Drawing.Size(686, 411)
        Me.SplitPane.SplitterDistance = 338
        Me.SplitPane.SplitterWidth = 10
        Me.SplitPane.TabIndex = 2
        Me.SplitPane.TabStop = False
        '
        'WebBrowser
        '
        Me.WebBrowser.Location = New System.Drawing.Point(-61, 79)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(250, 250)
        Me.WebBrowser.TabIndex = 9
        Me.WebBrowser.Visible = False
        '
        'lstItem
        '
        Me.lstItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lstItem.Caption = "Item"
        Me.lstItem.ListLevel = Filer_2012.FilerListBox.FilerListLevel.ltItem
        Me.lstItem.Location = New System.Drawing.Point(200, 190)
        Me.lstItem.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.lstItem.Name = "lstItem"
        Me.lstItem.Size = New System.Drawing.Size(164, 139)
        Me.lstItem.TabIndex = 3
        '
        'lstFolder
        '
        Me.lstFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lstFolder.Caption = "Folder"
        Me.lstFolder.ListLevel = Filer_2012.FilerListBox.FilerListLevel.ltFolder
        Me.lstFolder.Location = New System.Drawing.Point(14, 190)
        Me.lstFolder.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.lstFolder.Name = "lstFolder"
        Me.lstFolder.Size = New System.Drawing.Size(164, 139)
        Me.lstFolder.TabIndex = 2
        '
        'lstDrawer
        '
        Me.lstDrawer.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lstDrawer.Caption = "Drawer"
        Me.lstDrawer.ListLevel = Filer_2012.FilerListBox.FilerListLevel.ltDrawer
        Me.lstDrawer.Location = New System.Drawing.Point(200, 38)
        Me.lstDrawer.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.lstDrawer.Name = "lstDrawer"
        Me.lstDrawer.Size = New System.Drawing.Size(164, 139)
        Me.lstDrawer.TabIndex = 1
        '
        'lstCabinet
        '
        Me.lstCabinet.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lstCabinet.Caption = "Cabinet"
        Me.lstCabinet.ListLevel = Filer_2012.FilerListBox.FilerListLevel.ltCabinet
        Me.lstCabinet.Location = New System.Drawing.Point(14, 39)
        Me.lstCabinet.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.lstCabinet.Name = "lstCabinet"
        Me.lstCabinet.Size = New System.Drawing.Size(164, 139)
        Me.lstCabinet.TabIndex = 0
        '
        'pnlGraphics
        '
        Me.pnlGraphics.Location = New System.Drawing.Point(30, 345)
        Me.pnlGraphics.Name = "pnlGraphics"
        Me.pnlGraphics.Size = New System.Drawing.Size(198, 46)
        Me.pnlGraphics.TabIndex = 6
        Me.pnlGraphics.Visible = False
        '
        'txtContents
        '
        Me.txtContents.ArticleID = 0
        Me.txtContents.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.txtContents.Caption = "Contents"
        Me.txtContents.Changed = True
        Me.txtContents.ContentsType = Filer_2012.Contents.ContentsTypes.Normal
        Me.txtContents.Enabled = False
        Me.txtContents.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtContents.Location = New System.Drawing.Point(30, 80)
        Me.txtContents.Margin = New System.Windows.Forms.Padding(4)
        Me.txtContents.Name = "txtContents"
        Me.txtContents.SelectionFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContents.ShowCreateEditDates = True
        Me.txtContents.Size = New System.Drawing.Size(207, 249)
        Me.txtContents.TabIndex = 5
        Me.txtContents.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtConverter
        '
        Me.txtConverter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtConverter.Location = New System.Drawing.Point(30, 13)
        Me.txtConverter.Margin = New System.Windows.Forms.Padding(4)
        Me.txtConverter.Name = "txtConverter"
        Me.txtConverter.Size = New System.Drawing.Size(207, 59)
        Me.txtConverter.TabIndex = 4
        Me.txtConverter.Text = ""
        Me.txtConverter.Visible = False
        '
        'tbMainMenu
        '
        Me.tbMainMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.tbMainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile, Me.miEdit, Me.miInsert, Me.miFormat, Me.miSearch, Me.miReport, Me.miTemplates, Me.miHelp})
        Me.tbMainMenu.Location = New System.Drawing.Point(0, 0)
        Me.tbMainMenu.Name = "tbMainMenu"
        Me.tbMainMenu.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.tbMainMenu.Size = New System.Drawing.Size(788, 24)
        Me.tbMainMenu.TabIndex = 0
        Me.tbMainMenu.Text = "MenuStrip1"
        '
        'miFile
        '
        Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miNewFile, Me.miOpenFile, Me.miCloseFile, Me.miSave, Me.miSaveFileAs, Me.ToolStripSeparator10, Me.miBackupFile, Me.miCompactFile, Me.miDeleteFile, Me.miImport, Me.miExport, Me.miMerge, Me.miRenameFile, Me.miRestore, Me.ToolStripSeparator11, Me.miPrint, Me.ToolStripSeparator12, Me.miRecent1, Me.miRecent2, Me.miRecent3, Me.miRecent4, Me.miRecent5, Me.miRecent6, Me.miRecent7, Me.miRecent8, Me.miRecent9, Me.miRecentSeparator, Me.miQuit})
        Me.miFile.Name = "miFile"
        Me.miFile.Size = New System.Drawing.Size(37, 20)
        Me.miFile.Text = "&File"
        '
        'miNewFile
        '
        Me.miNewFile.Image = CType(resources.GetObject("miNewFile.Image"), System.Drawing.Image)
        Me.miNewFile.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miNewFile.Name = "miNewFile"
        Me.miNewFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.miNewFile.Size = New System.Drawing.Size(254, 22)
        Me.miNewFile.Text = "&New"
        '
        'miOpenFile
        '
        Me.miOpenFile.Image = CType(resources.GetObject("miOpenFile.Image"), System.Drawing.Image)
        Me.miOpenFile.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miOpenFile.Name = "miOpenFile"
        Me.miOpenFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.miOpenFile.Size = New System.Drawing.Size(254, 22)
        Me.miOpenFile.Text = "&Open"
        '
        'miCloseFile
        '
        Me.miCloseFile.Enabled = False
        Me.miCloseFile.Image = CType(resources.GetObject("miCloseFile.Image"), System.Drawing.Image)
        Me.miCloseFile.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miCloseFile.Name = "miCloseFile"
        Me.miCloseFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.miCloseFile.Size = New System.Drawing.Size(254, 22)
        Me.miCloseFile.Text = "&Close"
        '
        'miSave
        '
        Me.miSave.Enabled = False
        Me.miSave.Name = "miSave"
        Me.miSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.miSave.Size = New System.Drawing.Size(254, 22)
        Me.miSave.Text = "Save"
        Me.miSave.ToolTipText = "Save"
        '
        'miSaveFileAs
        '
        Me.miSaveFileAs.Enabled = False
        Me.miSaveFileAs.Name = "miSaveFileAs"
        Me.miSaveFileAs.Size = New System.Drawing.Size(254, 22)
        Me.miSaveFileAs.Text = "Save &As"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(251, 6)
        '
        'miBackupFile
        '
        Me.miBackupFile.Enabled = False
        Me.miBackupFile.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miBackupFile.Name = "miBackupFile"
        Me.miBackupFile.Size = New System.Drawing.Size(254, 22)
        Me.miBackupFile.Text = "&Backup"
        '
        'miCompactFile
        '
        Me.miCompactFile.Enabled = False
        Me.miCompactFile.Name = "miCompactFile"
        Me.miCompactFile.Size = New System.Drawing.Size(254, 22)
        Me.miCompactFile.Text = "Compac&t"
        '
        'miDeleteFile
        '
        Me.miDeleteFile.Name = "miDeleteFile"
        Me.miDeleteFile.Size = New System.Drawing.Size(254, 22)
        Me.miDeleteFile.Text = "&Delete"
        '
        'miImport
        '
        Me.miImport.Enabled = False
        Me.miImport.Name = "miImport"
        Me.miImport.Size = New System.Drawing.Size(254, 22)
        Me.miImport.Text = "&Import"
        '
        'miExport
        '
        Me.miExport.Enabled = False
        Me.miExport.Name = "miExport"
        Me.miExport.Size = New System.Drawing.Size(254, 22)
        Me.miExport.Text = "&Export"
        Me.miExport.Visible = False
        '
        'miMerge
        '
        Me.miMerge.Enabled = False
        Me.miMerge.Name = "miMerge"
        Me.miMerge.Size = New System.Drawing.Size(254, 22)
        Me.miMerge.Text = "&Merge"
        '
        'miRenameFile
        '
        Me.miRenameFile.Name = "miRenameFile"
        Me.miRenameFile.Size = New System.Drawing.Size(254, 22)
        Me.miRenameFile.Text = "&Rename"
        '
        'miRestore
        '
        Me.miRestore.Enabled = False
        Me.miRestore.Name = "miRestore"
        Me.miRestore.Size = New System.Drawing.Size(254, 22)
        Me.miRestore.Text = "Restore"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(251, 6)
        '
        'miPrint
        '
        Me.miPrint.Image = CType(resources.GetObject("miPrint.Image"), System.Drawing.Image)
        Me.miPrint.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miPrint.Name = "miPrint"
        Me.miPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.miPrint.Size = New System.Drawing.Size(254, 22)
        Me.miPrint.Text = "&Print (Generate a Report)..."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(251, 6)
        '
        'miRecent1
        '
        Me.miRecent1.Name = "miRecent1"
        Me.miRecent1.Size = New System.Drawing.Size(254, 22)
        Me.miRecent1.Text = "Recent File 1"
        Me.miRecent1.Visible = False
        '
        'miRecent2
        '
        Me.miRecent2.Name = "miRecent2"
        Me.miRecent2.Size = New System.Drawing.Size(254, 22)
        Me.miRecent2.Text = "Recent File 2"
        Me.miRecent2.Visible = False
        '
        'miRecent3
        '
        Me.miRecent3.Name = "miRecent3"
        Me.miRecent3.Size = New System.Drawing.Size(254, 22)
        Me.miRecent3.Text = "Recent File 3"
        Me.miRecent3.Visible = False
        '
        'miRecent4
        '
        Me.miRecent4.Name = "miRecent4"
        Me.miRecent4.Size = New System.Drawing.Size(254, 22)
        Me.miRecent4.Text = "Recent File 4"
        Me.miRecent4.Visible = False
        '
        'miRecent5
        '
        Me.miRecent5.Name = "miRecent5"
        Me.miRecent5.Size = New System.Drawing.Size(254, 22)
        Me.miRecent5.Text = "Recent File 5"
        Me.miRecent5.Visible = False
        '
        'miRecent6
        '
        Me.miRecent6.Name = "miRecent6"
        Me.miRecent6.Size = New System.Drawing.Size(254, 22)
        Me.miRecent6.Text = "Recent File 6"
        Me.miRecent6.Visible = False
        '
        'miRecent7
        '
        Me.miRecent7.Name = "miRecent7"
        Me.miRecent7.Size = New System.Drawing.Size(254, 22)
        Me.miRecent7.Text = "Recent File 7"
        Me.miRecent7.Visible = False
        '
        'miRecent8
        '
        Me.miRecent8.Name = "miRecent8"
        Me.miRecent8.Size = New System.Drawing.Size(254, 22)
        Me.miRecent8.Text = "Recent File 8"
        Me.miRecent8.Visible = False
        '
        'miRecent9
        '
        Me.miRecent9.Name = "miRecent9"
        Me.miRecent9.Size = New System.Drawing.Size(254, 22)
        Me.miRecent9.Text = "Recent File 9"
        Me.miRecent9.Visible = False
        '
        'miRecentSeparator
        '
        Me.miRecentSeparator.Name = "miRecentSeparator"
        Me.miRecentSeparator.Size = New System.Drawing.Size(251, 6)
        Me.miRecentSeparator.Visible = False
        '
        'miQuit
        '
        Me.miQuit.Name = "miQuit"
        Me.miQuit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.miQuit.Size = New System.Drawing.Size(254, 22)
        Me.miQuit.Text = "&Quit"
        '
        'miEdit
        '
        Me.miEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miUndo, Me.miRedo, Me.ToolStripSeparator4, Me.miCut, Me.miCopy, Me.miCopyWithoutChildren, Me.miDuplicateItem, Me.miDuplicateWithoutChildren, Me.miPaste, Me.ToolStripMenuItem1, Me.miSelectAll, Me.ToolStripSeparator6, Me.miDelete, Me.miCopyTo, Me.miMoveTo, Me.miMoveToAgain, Me.ToolStripMenuItem2, Me.miNewItem, Me.miRenameItem, Me.ToolStripSeparator7, Me.miPreferences, Me.RevealUnlinkedItemsToolStripMenuItem, Me.miShowLowestLevel})
        Me.miEdit.Enabled = False
        Me.miEdit.Name = "miEdit"
        Me.miEdit.Size = New System.Drawing.Size(39, 20)
        Me.miEdit.Text = "&Edit"
        '
        'miUndo
        '
        Me.miUndo.Image = CType(resources.GetObject("miUndo.Image"), System.Drawing.Image)
        Me.miUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUndo.Name = "miUndo"
        Me.miUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.miUndo.Size = New System.Drawing.Size(276, 22)
        Me.miUndo.Text = "Can't Undo"
        '
        'miRedo
        '
        Me.miRedo.Image = CType(resources.GetObject("miRedo.Image"), System.Drawing.Image)
        Me.miRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miRedo.Name = "miRedo"
        Me.miRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.miRedo.Size = New System.Drawing.Size(276, 22)
        Me.miRedo.Text = "Can't Redo"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(273, 6)
        '
        'miCut
        '
        Me.miCut.Image = CType(resources.GetObject("miCut.Image"), System.Drawing.Image)
        Me.miCut.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miCut.Name = "miCut"
        Me.miCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.miCut.Size = New System.Drawing.Size(276, 22)
        Me.miCut.Text = "Cut"
        '
        'miCopy
        '
        Me.miCopy.Image = CType(resources.GetObject("miCopy.Image"), System.Drawing.Image)
        Me.miCopy.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miCopy.Name = "miCopy"
        Me.miCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.miCopy.Size = New System.Drawing.Size(276, 22)
        Me.miCopy.Text = "Copy"
        '
        'miCopyWithoutChildren
        '
        Me.miCopyWithoutChildren.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miCopyWithoutChildren.Name = "miCopyWithoutChildren"
        Me.miCopyWithoutChildren.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.miCopyWithoutChildren.Size = New System.Drawing.Size(276, 22)
        Me.miCopyWithoutChildren.Text = "Copy (w/o children)"
        '
        'miDuplicateItem
        '
        Me.miDuplicateItem.Image = CType(resources.GetObject("miDuplicateItem.Image"), System.Drawing.Image)
        Me.miDuplicateItem.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miDuplicateItem.Name = "miDuplicateItem"
        Me.miDuplicateItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.miDuplicateItem.Size = New System.Drawing.Size(276, 22)
        Me.miDuplicateItem.Text = "Duplicate"
        '
        'miDuplicateWithoutChildren
        '
        Me.miDuplicateWithoutChildren.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miDuplicateWithoutChildren.Name = "miDuplicateWithoutChildren"
        Me.miDuplicateWithoutChildren.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.miDuplicateWithoutChildren.Size = New System.Drawing.Size(276, 22)
        Me.miDuplicateWithoutChildren.Text = "Duplicate (w/o children)"
        '
        'miPaste
        '
        Me.miPaste.Image = CType(resources.GetObject("miPaste.Image"), System.Drawing.Image)
        Me.miPaste.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miPaste.Name = "miPaste"
        Me.miPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.miPaste.Size = New System.Drawing.Size(276, 22)
        Me.miPaste.Text = "Paste"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(273, 6)
        '
        'miSelectAll
        '
        Me.miSelectAll.Name = "miSelectAll"
        Me.miSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.miSelectAll.Size = New System.Drawing.Size(276, 22)
        Me.miSelectAll.Text = "Select All"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(273, 6)
        '
        'miDelete
        '
        Me.miDelete.Image = CType(resources.GetObject("miDelete.Image"), System.Drawing.Image)
        Me.miDelete.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miDelete.Name = "miDelete"
        Me.miDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.miDelete.Size = New System.Drawing.Size(276, 22)
        Me.miDelete.Text = "Delete"
        '
        'miCopyTo
        '
        Me.miCopyTo.Image = CType(resources.GetObject("miCopyTo.Image"), System.Drawing.Image)
        Me.miCopyTo.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miCopyTo.Name = "miCopyTo"
        Me.miCopyTo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.miCopyTo.Size = New System.Drawing.Size(276, 22)
        Me.miCopyTo.Text = "Copy To"
        '
        'miMoveTo
        '
        Me.miMoveTo.Image = CType(resources.GetObject("miMoveTo.Image"), System.Drawing.Image)
        Me.miMoveTo.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miMoveTo.Name = "miMoveTo"
        Me.miMoveTo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.miMoveTo.Size = New System.Drawing.Size(276, 22)
        Me.miMoveTo.Text = "Move To"
        '
        'miMoveToAgain
        '
        Me.miMoveToAgain.Name = "miMoveToAgain"
        Me.miMoveToAgain.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.miMoveToAgain.Size = New System.Drawing.Size(276, 22)
        Me.miMoveToAgain.Text = "Move To A&gain"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(273, 6)
        '
        'miNewItem
        '
        Me.miNewItem.Name = "miNewItem"
        Me.miNewItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.miNewItem.Size = New System.Drawing.Size(276, 22)
        Me.miNewItem.Text = "New"
        '
        'miRenameItem
        '
        Me.miRenameItem.Name = "miRenameItem"
        Me.miRenameItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.miRenameItem.Size = New System.Drawing.Size(276, 22)
        Me.miRenameItem.Text = "Rename"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(273, 6)
        '
        'miPreferences
        '
        Me.miPreferences.Name = "miPreferences"
        Me.miPreferences.Size = New System.Drawing.Size(276, 22)
        Me.miPreferences.Text = "Preferences"
        '
        'RevealUnlinkedItemsToolStripMenuItem
        '
        Me.RevealUnlinkedItemsToolStripMenuItem.ForeColor = System.Drawing.Color.Red
        Me.RevealUnlinkedItemsToolStripMenuItem.Name = "RevealUnlinkedItemsToolStripMenuItem"
        Me.RevealUnlinkedItemsToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.RevealUnlinkedItemsToolStripMenuItem.Text = "Reveal Unlinked Items"
        Me.RevealUnlinkedItemsToolStripMenuItem.Visible = False
        '
        'miShowLowestLevel
        '
        Me.miShowLowestLevel.ForeColor = System.Drawing.Color.Red
        Me.miShowLowestLevel.Name = "miShowLowestLevel"
        Me.miShowLowestLevel.Size = New System.Drawing.Size(276, 22)
        Me.miShowLowestLevel.Text = "Show Lowest Level"
        Me.miShowLowestLevel.Visible = False
        '
        'miInsert
        '
        Me.miInsert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miInsertObjectLink, Me.miInsertPicture})
        Me.miInsert.Name = "miInsert"
        Me.miInsert.Size = New System.Drawing.Size(48, 20)
        Me.miInsert.Text = "&Insert"
        '
        'miInsertObjectLink
        '
        Me.miInsertObjectLink.Name = "miInsertObjectLink"
        Me.miInsertObjectLink.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.miInsertObjectLink.Size = New System.Drawing.Size(185, 22)
        Me.miInsertObjectLink.Text = "Link"
        Me.miInsertObjectLink.ToolTipText = "Insert Link"
        '
        'miInsertPicture
        '
        Me.miInsertPicture.Name = "miInsertPicture"
        Me.miInsertPicture.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.miInsertPicture.Size = New System.Drawing.Size(185, 22)
        Me.miInsertPicture.Text = "Picture"
        '
        'miFormat
        '
        Me.miFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miBold, Me.miItalic, Me.miUnderline, Me.miSuperscript, Me.miSubscript, Me.miStrikeOut, Me.miFont, Me.miFontColor, Me.miFontSizeLarger, Me.miFontSizeSmaller, Me.miLeftJustify, Me.miCenterJustify, Me.miRightJustify, Me.miParagraphIndents, Me.miBullets, Me.miClearAll, Me.miSelectionToPlainText})
        Me.miFormat.Enabled = False
        Me.miFormat.Name = "miFormat"
        Me.miFormat.Size = New System.Drawing.Size(57, 20)
        Me.miFormat.Text = "F&ormat"
        '
        'miBold
        '
        Me.miBold.Image = CType(resources.GetObject("miBold.Image"), System.Drawing.Image)
        Me.miBold.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miBold.Name = "miBold"
        Me.miBold.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.miBold.Size = New System.Drawing.Size(257, 22)
        Me.miBold.Text = "Bold"
        '
        'miItalic
        '
        Me.miItalic.Image = CType(resources.GetObject("miItalic.Image"), System.Drawing.Image)
        Me.miItalic.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miItalic.Name = "miItalic"
        Me.miItalic.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.miItalic.Size = New System.Drawing.Size(257, 22)
        Me.miItalic.Text = "Italic"
        '
        'miUnderline
        '
        Me.miUnderline.Image = CType(resources.GetObject("miUnderline.Image"), System.Drawing.Image)
        Me.miUnderline.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miUnderline.Name = "miUnderline"
        Me.miUnderline.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.miUnderline.Size = New System.Drawing.Size(257, 22)
        Me.miUnderline.Text = "Underline"
        '
        'miSuperscript
        '
        Me.miSuperscript.Image = CType(resources.GetObject("miSuperscript.Image"), System.Drawing.Image)
        Me.miSuperscript.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miSuperscript.Name = "miSuperscript"
        Me.miSuperscript.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.miSuperscript.Size = New System.Drawing.Size(257, 22)
        Me.miSuperscript.Text = "Superscript"
        '
        'miSubscript
        '
        Me.miSubscript.Image = CType(resources.GetObject("miSubscript.Image"), System.Drawing.Image)
        Me.miSubscript.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miSubscript.Name = "miSubscript"
        Me.miSubscript.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.miSubscript.Size = New System.Drawing.Size(257, 22)
        Me.miSubscript.Text = "Subscript"
        '
        'miStrikeOut
        '
        Me.miStrikeOut.Image = CType(resources.GetObject("miStrikeOut.Image"), System.Drawing.Image)
        Me.miStrikeOut.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miStrikeOut.Name = "miStrikeOut"
        Me.miStrikeOut.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.miStrikeOut.Size = New System.Drawing.Size(257, 22)
        Me.miStrikeOut.Text = "StrikeOut"
        '
        'miFont
        '
        Me.miFont.Image = CType(resources.GetObject("miFont.Image"), System.Drawing.Image)
        Me.miFont.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miFont.Name = "miFont"
        Me.miFont.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.miFont.Size = New System.Drawing.Size(257, 22)
        Me.miFont.Text = "Font"
        Me.miFont.ToolTipText = "Font and Font Size"
        '
        'miFontColor
        '
        Me.miFontColor.Image = CType(resources.GetObject("miFontColor.Image"), System.Drawing.Image)
        Me.miFontColor.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miFontColor.Name = "miFontColor"
        Me.miFontColor.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.miFontColor.Size = New System.Drawing.Size(257, 22)
        Me.miFontColor.Text = "Font Color"
        '
        'miFontSizeLarger
        '
        Me.miFontSizeLarger.Image = CType(resources.GetObject("miFontSizeLarger.Image"), System.Drawing.Image)
        Me.miFontSizeLarger.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miFontSizeLarger.Name = "miFontSizeLarger"
        Me.miFontSizeLarger.ShortcutKeyDisplayString = "Ctrl+]"
        Me.miFontSizeLarger.Size = New System.Drawing.Size(257, 22)
        Me.miFontSizeLarger.Text = "Increase Font Size"
        Me.miFontSizeLarger.ToolTipText = "Increase font size by one point"
        '
        'miFontSizeSmaller
        '
        Me.miFontSizeSmaller.Image = CType(resources.GetObject("miFontSizeSmaller.Image"), System.Drawing.Image)
        Me.miFontSizeSmaller.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miFontSizeSmaller.Name = "miFontSizeSmaller"
        Me.miFontSizeSmaller.ShortcutKeyDisplayString = "Ctrl+["
        Me.miFontSizeSmaller.Size = New System.Drawing.Size(257, 22)
        Me.miFontSizeSmaller.Text = "Decrease Font Size"
        Me.miFontSizeSmaller.ToolTipText = "Decrease font size by one point"
        '
        'miLeftJustify
        '
        Me.miLeftJustify.Image = CType(resources.GetObject("miLeftJustify.Image"), System.Drawing.Image)
        Me.miLeftJustify.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miLeftJustify.Name = "miLeftJustify"
        Me.miLeftJustify.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.miLeftJustify.Size = New System.Drawing.Size(257, 22)
        Me.miLeftJustify.Text = "Left Justify"
        Me.miLeftJustify.ToolTipText = "Left Justify Paragraph"
        '
        'miCenterJustify
        '
        Me.miCenterJustify.Image = CType(resources.GetObject("miCenterJustify.Image"), System.Drawing.Image)
        Me.miCenterJustify.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miCenterJustify.Name = "miCenterJustify"
        Me.miCenterJustify.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.miCenterJustify.Size = New System.Drawing.Size(257, 22)
        Me.miCenterJustify.Text = "Center"
        Me.miCenterJustify.ToolTipText = "Center Paragraph"
        '
        'miRightJustify
        '
        Me.miRightJustify.Image = CType(resources.GetObject("miRightJustify.Image"), System.Drawing.Image)
        Me.miRightJustify.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miRightJustify.Name = "miRightJustify"
        Me.miRightJustify.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.miRightJustify.Size = New System.Drawing.Size(257, 22)
        Me.miRightJustify.Text = "Right Justify"
        Me.miRightJustify.ToolTipText = "Right Justify Paragraph"
        '
        'miParagraphIndents
        '
        Me.miParagraphIndents.Image = CType(resources.GetObject("miParagraphIndents.Image"), System.Drawing.Image)
        Me.miParagraphIndents.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miParagraphIndents.Name = "miParagraphIndents"
        Me.miParagraphIndents.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.miParagraphIndents.Size = New System.Drawing.Size(257, 22)
        Me.miParagraphIndents.Text = "Paragraph Properties"
        Me.miParagraphIndents.ToolTipText = "Set Paragraph Indents"
        '
        'miBullets
        '
        Me.miBullets.Image = CType(resources.GetObject("miBullets.Image"), System.Drawing.Image)
        Me.miBullets.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miBullets.Name = "miBullets"
        Me.miBullets.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.miBullets.Size = New System.Drawing.Size(257, 22)
        Me.miBullets.Text = "Bullets"
        Me.miBullets.ToolTipText = "Toggle Bullet Text"
        '
        'miClearAll
        '
        Me.miClearAll.Name = "miClearAll"
        Me.miClearAll.ShortcutKeyDisplayString = ""
        Me.miClearAll.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.miClearAll.Size = New System.Drawing.Size(257, 22)
        Me.miClearAll.Text = "Clear All"
        '
        'miSelectionToPlainText
        '
        Me.miSelectionToPlainText.Name = "miSelectionToPlainText"
        Me.miSelectionToPlainText.Size = New System.Drawing.Size(257, 22)
        Me.miSelectionToPlainText.Text = "Selection To Plain Text"
        '
        'miSearch
        '
        Me.miSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFindAll, Me.miFindAndReplace, Me.ToolStripMenuItem3, Me.miBack, Me.miForward})
        Me.miSearch.Enabled = False
        Me.miSearch.Name = "miSearch"
        Me.miSearch.Size = New System.Drawing.Size(54, 20)
        Me.miSearch.Text = "&Search"
        '
        'miFindAll
        '
        Me.miFindAll.Image = CType(resources.GetObject("miFindAll.Image"), System.Drawing.Image)
        Me.miFindAll.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miFindAll.Name = "miFindAll"
        Me.miFindAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.miFindAll.Size = New System.Drawing.Size(207, 22)
        Me.miFindAll.Text = "Find All"
        '
        'miFindAndReplace
        '
        Me.miFindAndReplace.Image = CType(resources.GetObject("miFindAndReplace.Image"), System.Drawing.Image)
        Me.miFindAndReplace.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miFindAndReplace.Name = "miFindAndReplace"
        Me.miFindAndReplace.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.miFindAndReplace.Size = New System.Drawing.Size(207, 22)
        Me.miFindAndReplace.Text = "Find and Replace"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(204, 6)
        '
        'miBack
        '
        Me.miBack.Image = CType(resources.GetObject("miBack.Image"), System.Drawing.Image)
        Me.miBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miBack.Name = "miBack"
        Me.miBack.ShortcutKeyDisplayString = "Ctrl+,"
        Me.miBack.Size = New System.Drawing.Size(207, 22)
        Me.miBack.Text = "Back"
        Me.miBack.ToolTipText = "Back"
        '
        'miForward
        '
        Me.miForward.Image = CType(resources.GetObject("miForward.Image"), System.Drawing.Image)
        Me.miForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miForward.Name = "miForward"
        Me.miForward.ShortcutKeyDisplayString = "Ctrl+."
        Me.miForward.Size = New System.Drawing.Size(207, 22)
        Me.miForward.Text = "Forward"
        Me.miForward.ToolTipText = "Forward"
        '
        'miReport
        '
        Me.miReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miReportConfiguration, Me.miGenerateReport})
        Me.miReport.Enabled = False
        Me.miReport.Name = "miReport"
        Me.miReport.Size = New System.Drawing.Size(54, 20)
        Me.miReport.Text = "&Report"
        '
        'miReportConfiguration
        '
        Me.miReportConfiguration.Name = "miReportConfiguration"
        Me.miReportConfiguration.Size = New System.Drawing.Size(218, 22)
        Me.miReportConfiguration.Text = "Report Options..."
        '
        'miGenerateReport
        '
        Me.miGenerateReport.Name = "miGenerateReport"
        Me.miGenerateReport.ShortcutKeyDisplayString = "Ctrl+P"
        Me.miGenerateReport.Size = New System.Drawing.Size(218, 22)
        Me.miGenerateReport.Text = "Generate a Report..."
        '
        'miTemplates
        '
        Me.miTemplates.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miManageTemplates, Me.ToolStripSeparator13, Me.miAttachTemplate, Me.miDetachTemplate, Me.miAttachTemplateToAll, Me.miDetachTemplateFromAll, Me.ToolStripSeparator15, Me.miAttachTemplateForAllChildren, Me.miDetachTemplateForAllChildren, Me.miUpdateAttachedTemplates})
        Me.miTemplates.Enabled = False
        Me.miTemplates.Name = "miTemplates"
        Me.miTemplates.Size = New System.Drawing.Size(74, 20)
        Me.miTemplates.Text = "&Templates"
        '
        'miManageTemplates
        '
        Me.miManageTemplates.Name = "miManageTemplates"
        Me.miManageTemplates.Size = New System.Drawing.Size(274, 22)
        Me.miManageTemplates.Text = "Manage templates (add/edit/delete)..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(271, 6)
        '
        'miAttachTemplate
        '
        Me.miAttachTemplate.Name = "miAttachTemplate"
        Me.miAttachTemplate.Size = New System.Drawing.Size(274, 22)
        Me.miAttachTemplate.Text = "Attach template..."
        '
        'miDetachTemplate
        '
        Me.miDetachTemplate.Name = "miDetachTemplate"
        Me.miDetachTemplate.Size = New System.Drawing.Size(274, 22)
        Me.miDetachTemplate.Text = "Detach template..."
        '
        'miAttachTemplateToAll
        '
        Me.miAttachTemplateToAll.Name = "miAttachTemplateToAll"
        Me.miAttachTemplateToAll.Size = New System.Drawing.Size(274, 22)
        Me.miAttachTemplateToAll.Text = "Attach Template to all..."
        '
        'miDetachTemplateFromAll
        '
        Me.miDetachTemplateFromAll.Name = "miDetachTemplateFromAll"
        Me.miDetachTemplateFromAll.Size = New System.Drawing.Size(274, 22)
        Me.miDetachTemplateFromAll.Text = "Detach Template from all..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(271, 6)
        '
        'miAttachTemplateForAllChildren
        '
        Me.miAttachTemplateForAllChildren.Name = "miAttachTemplateForAllChildren"
        Me.miAttachTemplateForAllChildren.Size = New System.Drawing.Size(274, 22)
        Me.miAttachTemplateForAllChildren.Text = "Attach template for all children..."
        '
        'miDetachTemplateForAllChildren
        '
        Me.miDetachTemplateForAllChildren.Name = "miDetachTemplateForAllChildren"
        Me.miDetachTemplateForAllChildren.Size = New System.Drawing.Size(274, 22)
        Me.miDetachTemplateForAllChildren.Text = "Detach template for all children..."
        '
        'miUpdateAttachedTemplates
        '
        Me.miUpdateAttachedTemplates.ForeColor = System.Drawing.Color.Red
        Me.miUpdateAttachedTemplates.Name = "miUpdateAttachedTemplates"
        Me.miUpdateAttachedTemplates.Size = New System.Drawing.Size(274, 22)
        Me.miUpdateAttachedTemplates.Text = "Update attached templates"
        Me.miUpdateAttachedTemplates.Visible = False
        '
        'miHelp
        '
        Me.miHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miHelp_UsersGuide, Me.miHelp_Contents, Me.miHelp_KeyboardShortcuts, Me.miHelp_SearchForHelpOn, Me.ToolStripSeparator8, Me.miHelpCheckForUpdate, Me.miHelpSupportOnTheWeb, Me.ToolStripSeparator9, Me.miHelp_About})
        Me.miHelp.Name = "miHelp"
        Me.miHelp.Size = New System.Drawing.Size(44, 20)
        Me.miHelp.Text = "&Help"
        '
        'miHelp_UsersGuide
        '
        Me.miHelp_UsersGuide.Name = "miHelp_UsersGuide"
        Me.miHelp_UsersGuide.Size = New System.Drawing.Size(178, 22)
        Me.miHelp_UsersGuide.Text = "User's Guide"
        '
        'miHelp_Contents
        '
        Me.miHelp_Contents.Name = "miHelp_Contents"
        Me.miHelp_Contents.Size = New System.Drawing.Size(178, 22)
        Me.miHelp_Contents.Text = "Contents"
        '
        'miHelp_KeyboardShortcuts
        '
        Me.miHelp_KeyboardShortcuts.Name = "miHelp_KeyboardShortcuts"
        Me.miHelp_KeyboardShortcuts.Size = New System.Drawing.Size(178, 22)
        Me.miHelp_KeyboardShortcuts.Text = "Keyboard Shortcuts"
        '
        'miHelp_SearchForHelpOn
        '
        Me.miHelp_SearchForHelpOn.Name = "miHelp_SearchForHelpOn"
        Me.miHelp_SearchForHelpOn.Size = New System.Drawing.Size(178, 22)
        Me.miHelp_SearchForHelpOn.Text = "Search for Help on"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(175, 6)
        '
        'miHelpCheckForUpdate
        '
        Me.miHelpCheckForUpdate.Name = "miHelpCheckForUpdate"
        Me.miHelpCheckForUpdate.Size = New System.Drawing.Size(178, 22)
        Me.miHelpCheckForUpdate.Text = "Check for update"
        '
        'miHelpSupportOnTheWeb
        '
        Me.miHelpSupportOnTheWeb.Name = "miHelpSupportOnTheWeb"
        Me.miHelpSupportOnTheWeb.Size = New System.Drawing.Size(178, 22)
        Me.miHelpSupportOnTheWeb.Text = "Support on the web"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(175, 6)
        '
        'miHelp_About
        '
        Me.miHelp_About.Name = "miHelp_About"
        Me.miHelp_About.Size = New System.Drawing.Size(178, 22)
        Me.miHelp_About.Text = "About"
        '
        'tbStatusBar
        '
        Me.tbStatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatusText, Me.Progress, Me.lblTemplate, Me.lblForChildren})
        Me.tbStatusBar.Location = New System.Drawing.Point(0, 542)
        Me.tbStatusBar.Name = "tbStatusBar"
        Me.tbStatusBar.Padding = New System.Windows.Forms.Padding(1, 0, 17, 0)
        Me.tbStatusBar.Size = New System.Drawing.Size(788, 22)
        Me.tbStatusBar.TabIndex = 3
        Me.tbStatusBar.Text = "Status bar"
        '
        'lblStatusText
        '
        Me.lblStatusText.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusText.Name = "lblStatusText"
        Me.lblStatusText.Size = New System.Drawing.Size(95, 17)
        Me.lblStatusText.Text = "Press F1 for Help"
        '
        'Progress
        '
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(100, 18)
        Me.Progress.Visible = False
        '
        'lblTemplate
        '
        Me.lblTemplate.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblTemplate.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(61, 19)
        Me.lblTemplate.Text = "Template"
        Me.lblTemplate.Visible = False
        '
        'lblForChildren
        '
        Me.lblForChildren.BackColor = System.Drawing.Color.Transparent
        Me.lblForChildren.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblForChildren.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblForChildren.Name = "lblForChildren"
        Me.lblForChildren.Size = New System.Drawing.Size(76, 19)
        Me.lblForChildren.Text = "For Children"
        Me.lblForChildren.Visible = False
        '
        'StatusTimer
        '
        Me.StatusTimer.Interval = 5000
        '
        'dlgOpen
        '
        Me.dlgOpen.DefaultExt = "flr"
        Me.dlgOpen.Filter = "NoteFiler (*.flr)|*.flr"
        '
        'dlgSave
        '
        Me.dlgSave.DefaultExt = "flr"
        Me.dlgSave.Filter = "NoteFiler (*.flr)|*.flr"
        '
        'timBackupTimer
        '
        Me.timBackupTimer.Interval = 1000
        '
        'lblToolTip
        '
        Me.lblToolTip.AutoSize = True
        Me.lblToolTip.BackColor = System.Drawing.SystemColors.Info
        Me.lblToolTip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblToolTip.Location = New System.Drawing.Point(356, 516)
        Me.lblToolTip.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblToolTip.Name = "lblToolTip"
        Me.lblToolTip.Size = New System.Drawing.Size(55, 18)
        Me.lblToolTip.TabIndex = 6
        Me.lblToolTip.Text = "Tool tip"
        Me.lblToolTip.Visible = False
        '
        'pnlToolbar
        '
        Me.pnlToolbar.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.pnlToolbar.Controls.Add(Me.tbStandard)
        Me.pnlToolbar.Location = New System.Drawing.Point(5, 34)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(776, 43)
        Me.pnlToolbar.TabIndex = 7
        '
        'tbStandard
        '
        Me.tbStandard.AllowItemReorder = True
        Me.tbStandard.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tbStandard.Dock = System.Windows.Forms.DockStyle.None
        Me.tbStandard.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbStandard.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tbStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbFileNew, Me.tbFileOpen, Me.tbClose, Me.tbBackup, Me.tbPrint, Me.ToolStripSeparator1, Me.tbFind, Me.tbReplace, Me.ToolStripSeparator2, Me.tbUndo, Me.tbRedo, Me.ToolStripSeparator5, Me.tbCopy, Me.tbCut, Me.tbPaste, Me.tbDelete, Me.ToolStripSeparator14, Me.tbDuplicate, Me.tbCopyTo, Me.tbMoveTo, Me.ToolStripSeparator3, Me.tbBack, Me.tbForward})
        Me.tbStandard.Location = New System.Drawing.Point(48, 2)
        Me.tbStandard.Name = "tbStandard"
        Me.tbStandard.Padding = New System.Windows.Forms.Padding(0)
        Me.tbStandard.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tbStandard.Size = New System.Drawing.Size(674, 39)
        Me.tbStandard.TabIndex = 2
        Me.tbStandard.Text = "ToolStrip1"
        '
        'tbFileNew
        '
        Me.tbFileNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbFileNew.Image = CType(resources.GetObject("tbFileNew.Image"), System.Drawing.Image)
        Me.tbFileNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tbFileNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbFileNew.Name = "tbFileNew"
        Me.tbFileNew.Size = New System.Drawing.Size(36, 36)
        Me.tbFileNew.Text = "New"
        Me.tbFileNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tbFileNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tbFileOpen
        '
        Me.tbFileOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbFileOpen.Image = CType(resources.GetObject("tbFileOpen.Image"), System.Drawing.Image)
        Me.tbFileOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbFileOpen.Name = "tbFileOpen"
        Me.tbFileOpen.Size = New System.Drawing.Size(36, 36)
        Me.tbFileOpen.Text = "Open"
        Me.tbFileOpen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'tbClose
        '
        Me.tbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbClose.Enabled = False
        Me.tbClose.Image = CType(resources.GetObject("tbClose.Image"), System.Drawing.Image)
        Me.tbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbClose.Name = "tbClose"
        Me.tbClose.Size = New System.Drawing.Size(36, 36)
        Me.tbClose.Text = "Close"
        Me.tbClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'tbBackup
        '
        Me.tbBackup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBackup.Enabled = False
        Me.tbBackup.Image = CType(resources.GetObject("tbBackup.Image"), System.Drawing.Image)
        Me.tbBackup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBackup.Name = "tbBackup"
        Me.tbBackup.Size = New System.Drawing.Size(36, 36)
        Me.tbBackup.Text = "Backup"
        '
        'tbPrint
        '
        Me.tbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbPrint.Enabled = False
        Me.tbPrint.Image = CType(resources.GetObject("tbPrint.Image"), System.Drawing.Image)
        Me.tbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbPrint.Name = "tbPrint"
        Me.tbPrint.Size = New System.Drawing.Size(36, 36)
        Me.tbPrint.Text = "Report"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tbFind
        '
        Me.tbFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbFind.Enabled = False
        Me.tbFind.Image = CType(resources.GetObject("tbFind.Image"), System.Drawing.Image)
        Me.tbFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbFind.Name = "tbFind"
        Me.tbFind.Size = New System.Drawing.Size(36, 36)
        Me.tbFind.Text = "Find All"
        '
        'tbReplace
        '
        Me.tbReplace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbReplace.Enabled = False
        Me.tbReplace.Image = CType(resources.GetObject("tbReplace.Image"), System.Drawing.Image)
        Me.tbReplace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbReplace.Name = "tbReplace"
        Me.tbReplace.Size = New System.Drawing.Size(36, 36)
        Me.tbReplace.Text = "Replace"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tbUndo
        '
        Me.tbUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbUndo.Image = CType(resources.GetObject("tbUndo.Image"), System.Drawing.Image)
        Me.tbUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbUndo.Name = "tbUndo"
        Me.tbUndo.Size = New System.Drawing.Size(36, 36)
        Me.tbUndo.Text = "Undo"
        '
        'tbRedo
        '
        Me.tbRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbRedo.Image = CType(resources.GetObject("tbRedo.Image"), System.Drawing.Image)
        Me.tbRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbRedo.Name = "tbRedo"
        Me.tbRedo.Size = New System.Drawing.Size(36, 36)
        Me.tbRedo.Text = "Redo"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 39)
        '
        'tbCopy
        '
        Me.tbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbCopy.Enabled = False
        Me.tbCopy.Image = CType(resources.GetObject("tbCopy.Image"), System.Drawing.Image)
        Me.tbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCopy.Name = "tbCopy"
        Me.tbCopy.Size = New System.Drawing.Size(36, 36)
        Me.tbCopy.Text = "Copy"
        Me.tbCopy.ToolTipText = "Copy"
        '
        'tbCut
        '
        Me.tbCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbCut.Enabled = False
        Me.tbCut.Image = CType(resources.GetObject("tbCut.Image"), System.Drawing.Image)
        Me.tbCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCut.Name = "tbCut"
        Me.tbCut.Size = New System.Drawing.Size(36, 36)
        Me.tbCut.Text = "Cut"
        '
        'tbPaste
        '
        Me.tbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbPaste.Enabled = False
        Me.tbPaste.Image = CType(resources.GetObject("tbPaste.Image"), System.Drawing.Image)
        Me.tbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbPaste.Name = "tbPaste"
        Me.tbPaste.Size = New System.Drawing.Size(36, 36)
        Me.tbPaste.Text = "Paste"
        '
        'tbDelete
        '
        Me.tbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbDelete.Enabled = False
        Me.tbDelete.Image = CType(resources.GetObject("tbDelete.Image"), System.Drawing.Image)
        Me.tbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbDelete.Name = "tbDelete"
        Me.tbDelete.Size = New System.Drawing.Size(36, 36)
        Me.tbDelete.Text = "Delete"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 39)
        '
        'tbDuplicate
        '
        Me.tbDuplicate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbDuplicate.Enabled = False
        Me.tbDuplicate.Image = CType(resources.GetObject("tbDuplicate.Image"), System.Drawing.Image)
        Me.tbDuplicate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbDuplicate.Name = "tbDuplicate"
        Me.tbDuplicate.Size = New System.Drawing.Size(36, 36)
        Me.tbDuplicate.Text = "Duplicate"
        '
        'tbCopyTo
        '
        Me.tbCopyTo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbCopyTo.Enabled = False
        Me.tbCopyTo.Image = CType(resources.GetObject("tbCopyTo.Image"), System.Drawing.Image)
        Me.tbCopyTo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCopyTo.Name = "tbCopyTo"
        Me.tbCopyTo.Size = New System.Drawing.Size(36, 36)
        Me.tbCopyTo.Text = "Copy To"
        Me.tbCopyTo.ToolTipText = "Copy To"
        '
        'tbMoveTo
        '
        Me.tbMoveTo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbMoveTo.Enabled = False
        Me.tbMoveTo.Image = CType(resources.GetObject("tbMoveTo.Image"), System.Drawing.Image)
        Me.tbMoveTo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbMoveTo.Name = "tbMoveTo"
        Me.tbMoveTo.Size = New System.Drawing.Size(36, 36)
        Me.tbMoveTo.Text = "Move To"
        Me.tbMoveTo.ToolTipText = "Move To"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        Me.ToolStripSeparator3.Visible = False
        '
        'tbBack
        '
        Me.tbBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBack.Enabled = False
        Me.tbBack.Image = CType(resources.GetObject("tbBack.Image"), System.Drawing.Image)
        Me.tbBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBack.Name = "tbBack"
        Me.tbBack.Size = New System.Drawing.Size(36, 36)
        Me.tbBack.Text = "Back"
        '
        'tbForward
        '
        Me.tbForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbForward.Enabled = False
        Me.tbForward.Image = CType(resources.GetObject("tbForward.Image"), System.Drawing.Image)
        Me.tbForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbForward.Name = "tbForward"
        Me.tbForward.Size = New System.Drawing.Size(36, 36)
        Me.tbForward.Text = "Forward"
        '
        'timQueue
        '
        Me.timQueue.Interval = 250
        '
        'pnlOpenFileNotice
        '
        Me.pnlOpenFileNotice.Controls.Add(Me.Label4)
        Me.pnlOpenFileNotice.Controls.Add(Me.Label3)
        Me.pnlOpenFileNotice.Controls.Add(Me.Label2)
        Me.pnlOpenFileNotice.Controls.Add(Me.Label1)
        Me.pnlOpenFileNotice.Controls.Add(Me.lblOpenFileNotice)
        Me.pnlOpenFileNotice.Location = New System.Drawing.Point(261, 83)
        Me.pnlOpenFileNotice.Name = "pnlOpenFileNotice"
        Me.pnlOpenFileNotice.Size = New System.Drawing.Size(296, 153)
        Me.pnlOpenFileNotice.TabIndex = 8
        Me.pnlOpenFileNotice.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Info
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 18)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "2)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Info
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "1)"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Info
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(33, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(257, 42)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Choose File>Open to open an existing database."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Info
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(33, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 40)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Choose File>New to create a new NoteFiler database."
        '
        'lblOpenFileNotice
        '
        Me.lblOpenFileNotice.BackColor = System.Drawing.SystemColors.Info
        Me.lblOpenFileNotice.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenFileNotice.Location = New System.Drawing.Point(11, 11)
        Me.lblOpenFileNotice.Name = "lblOpenFileNotice"
        Me.lblOpenFileNotice.Size = New System.Drawing.Size(278, 39)
        Me.lblOpenFileNotice.TabIndex = 0
        Me.lblOpenFileNotice.Text = "To get started, please do one of the following:"
        '
        'timWebStatus
        '
        Me.timWebStatus.Interval = 1000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(788, 564)
        Me.Controls.Add(Me.pnlToolbar)
        Me.Controls.Add(Me.lblToolTip)
        Me.Controls.Add(Me.tbStatusBar)
        Me.Controls.Add(Me.tbMainMenu)
        Me.Controls.Add(Me.SplitPane)
        Me.Controls.Add(Me.pnlOpenFileNotice)
        Me.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(650, 600)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "NoteFiler 1.0"
        Me.SplitPane.Panel1.ResumeLayout(False)
        Me.SplitPane.Panel2.ResumeLayout(False)
        Me.SplitPane.ResumeLayout(False)
        Me.tbMainMenu.ResumeLayout(False)
        Me.tbMainMenu.PerformLayout()
        Me.tbStatusBar.ResumeLayout(False)
        Me.tbStatusBar.PerformLayout()
        Me.pnlToolbar.ResumeLayout(False)
        Me.pnlToolbar.PerformLayout()
        Me.tbStandard.ResumeLayout(False)
        Me.tbStandard.PerformLayout()
        Me.pnlOpenFileNotice.ResumeLayout(False)
        Me.pnlOpenFileNotice.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
