<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportOptions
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabCabinets = New System.Windows.Forms.TabPage
        Me.cboCabinetFontSize = New SSComboBox
        Me.cboCabinetFont = New SSComboBox
        Me.cboCabinetPageBreaks = New SSComboBox
        Me.spnCabinetIndent = New SSNumericUpDown
        Me.spnCabinetSpaceAfter = New SSNumericUpDown
        Me.spnCabinetSpaceBefore = New SSNumericUpDown
        Me.SsGroupBox1 = New SSGroupBox
        Me.chkCabinetUnderline = New SSCheckBox
        Me.chkCabinetItalic = New SSCheckBox
        Me.chkCabinetBold = New SSCheckBox
        Me.lblCabinetPageBreak = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCabinetSpaceAfter = New System.Windows.Forms.Label
        Me.lblCabinetSpaceBefore = New System.Windows.Forms.Label
        Me.lblCabinetFontSize = New System.Windows.Forms.Label
        Me.lblCabinetFont = New System.Windows.Forms.Label
        Me.tabDrawers = New System.Windows.Forms.TabPage
        Me.cboDrawerFontSize = New SSComboBox
        Me.cboDrawerFont = New SSComboBox
        Me.cboDrawerPageBreaks = New SSComboBox
        Me.spnDrawerIndent = New SSNumericUpDown
        Me.spnDrawerSpaceAfter = New SSNumericUpDown
        Me.spnDrawerSpaceBefore = New SSNumericUpDown
        Me.SsGroupBox2 = New SSGroupBox
        Me.chkDrawerUnderline = New SSCheckBox
        Me.chkDrawerBold = New SSCheckBox
        Me.chkDrawerItalic = New SSCheckBox
        Me.lblDrawerPageBreak = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.tabFolders = New System.Windows.Forms.TabPage
        Me.cboFolderFontSize = New SSComboBox
        Me.cboFolderFont = New SSComboBox
        Me.cboFolderPageBreaks = New SSComboBox
        Me.spnFolderIndent = New SSNumericUpDown
        Me.spnFolderSpaceAfter = New SSNumericUpDown
        Me.spnFolderSpaceBefore = New SSNumericUpDown
        Me.SsGroupBox3 = New SSGroupBox
        Me.chkFolderUnderline = New SSCheckBox
        Me.chkFolderBold = New SSCheckBox
        Me.chkFolderItalic = New SSCheckBox
        Me.lblFolderPageBreak = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.tabItems = New System.Windows.Forms.TabPage
        Me.cboItemFontSize = New SSComboBox
        Me.cboItemFont = New SSComboBox
        Me.cboItemPageBreaks = New SSComboBox
        Me.spnItemIndent = New SSNumericUpDown
        Me.spnItemSpaceAfter = New SSNumericUpDown
        Me.spnItemSpaceBefore = New SSNumericUpDown
        Me.SsGroupBox4 = New SSGroupBox
        Me.chkItemItalic = New SSCheckBox
        Me.chkItemUnderline = New SSCheckBox
        Me.chkItemBold = New SSCheckBox
        Me.lblItemPageBreak = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.tabContents = New System.Windows.Forms.TabPage
        Me.cboEnforceFont = New SSComboBox
        Me.cboContentsFontSize = New SSComboBox
        Me.cboContentsFont = New SSComboBox
        Me.gbxBorders = New SSGroupBox
        Me.chkLineAfter = New SSCheckBox
        Me.spnContentsSpaceAfter = New SSNumericUpDown
        Me.chkLineBefore = New SSCheckBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.spnContentsSpaceBefore = New SSNumericUpDown
        Me.spnContentsIndent = New SSNumericUpDown
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.cboHeaderFontSize = New SSComboBox
        Me.cboHeaderFont = New SSComboBox
        Me.chkDatePages = New SSCheckBox
        Me.chkNumberPages = New SSCheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpMargins = New SSGroupBox
        Me.spnRightMargin = New SSNumericUpDown
        Me.spnLeftMargin = New SSNumericUpDown
        Me.spnBottomMargin = New SSNumericUpDown
        Me.spnTopMargin = New SSNumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.grpPageSize = New SSGroupBox
        Me.chkLandscape = New SSCheckBox
        Me.spnHeight = New SSNumericUpDown
        Me.spnWidth = New SSNumericUpDown
        Me.lblWidth = New System.Windows.Forms.Label
        Me.lblHeight = New System.Windows.Forms.Label
        Me.btnOK = New SSButton
        Me.grpHeader = New SSGroupBox
        Me.Help_Button = New Filer_2012.HelpButton
        Me.TabControl1.SuspendLayout()
        Me.tabCabinets.SuspendLayout()
        Me.SsGroupBox1.SuspendLayout()
        Me.tabDrawers.SuspendLayout()
        Me.SsGroupBox2.SuspendLayout()
        Me.tabFolders.SuspendLayout()
        Me.SsGroupBox3.SuspendLayout()
        Me.tabItems.SuspendLayout()
        Me.SsGroupBox4.SuspendLayout()
        Me.tabContents.SuspendLayout()
        Me.gbxBorders.SuspendLayout()
        Me.grpMargins.SuspendLayout()
        Me.grpPageSize.SuspendLayout()
        Me.grpHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabCabinets)
        Me.TabControl1.Controls.Add(Me.tabDrawers)
        Me.TabControl1.Controls.Add(Me.tabFolders)
        Me.TabControl1.Controls.Add(Me.tabItems)
        Me.TabControl1.Controls.Add(Me.tabContents)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(523, 237)
        Me.TabControl1.TabIndex = 0
        '
        'tabCabinets
        '
        Me.tabCabinets.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabCabinets.Controls.Add(Me.cboCabinetFontSize)
        Me.tabCabinets.Controls.Add(Me.cboCabinetFont)
        Me.tabCabinets.Controls.Add(Me.cboCabinetPageBreaks)
        Me.tabCabinets.Controls.Add(Me.spnCabinetIndent)
        Me.tabCabinets.Controls.Add(Me.spnCabinetSpaceAfter)
        Me.tabCabinets.Controls.Add(Me.spnCabinetSpaceBefore)
        Me.tabCabinets.Controls.Add(Me.SsGroupBox1)
        Me.tabCabinets.Controls.Add(Me.lblCabinetPageBreak)
        Me.tabCabinets.Controls.Add(Me.Label1)
        Me.tabCabinets.Controls.Add(Me.lblCabinetSpaceAfter)
        Me.tabCabinets.Controls.Add(Me.lblCabinetSpaceBefore)
        Me.tabCabinets.Controls.Add(Me.lblCabinetFontSize)
        Me.tabCabinets.Controls.Add(Me.lblCabinetFont)
        Me.tabCabinets.Location = New System.Drawing.Point(4, 24)
        Me.tabCabinets.Name = "tabCabinets"
        Me.tabCabinets.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCabinets.Size = New System.Drawing.Size(515, 209)
        Me.tabCabinets.TabIndex = 0
        Me.tabCabinets.Text = "Cabinets"
        '
        'cboCabinetFontSize
        '
        Me.cboCabinetFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCabinetFontSize.Location = New System.Drawing.Point(104, 51)
        Me.cboCabinetFontSize.Name = "cboCabinetFontSize"
        Me.cboCabinetFontSize.SelectedIndex = -1
        Me.cboCabinetFontSize.SelectedItem = Nothing
        Me.cboCabinetFontSize.SelectionLength = 0
        Me.cboCabinetFontSize.SelectionStart = 0
        Me.cboCabinetFontSize.Size = New System.Drawing.Size(80, 25)
        Me.cboCabinetFontSize.TabIndex = 3
        '
        'cboCabinetFont
        '
        Me.cboCabinetFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboCabinetFont.Location = New System.Drawing.Point(104, 20)
        Me.cboCabinetFont.Name = "cboCabinetFont"
        Me.cboCabinetFont.SelectedIndex = -1
        Me.cboCabinetFont.SelectedItem = Nothing
        Me.cboCabinetFont.SelectionLength = 0
        Me.cboCabinetFont.SelectionStart = 0
        Me.cboCabinetFont.Size = New System.Drawing.Size(226, 25)
        Me.cboCabinetFont.TabIndex = 1
        '
        'cboCabinetPageBreaks
        '
        Me.cboCabinetPageBreaks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCabinetPageBreaks.Location = New System.Drawing.Point(104, 163)
        Me.cboCabinetPageBreaks.Name = "cboCabinetPageBreaks"
        Me.cboCabinetPageBreaks.SelectedIndex = -1
        Me.cboCabinetPageBreaks.SelectedItem = Nothing
        Me.cboCabinetPageBreaks.SelectionLength = 0
        Me.cboCabinetPageBreaks.SelectionStart = 0
        Me.cboCabinetPageBreaks.Size = New System.Drawing.Size(226, 25)
        Me.cboCabinetPageBreaks.TabIndex = 11
        '
        'spnCabinetIndent
        '
        Me.spnCabinetIndent.DecimalPlaces = 2
        Me.spnCabinetIndent.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnCabinetIndent.Location = New System.Drawing.Point(104, 136)
        Me.spnCabinetIndent.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnCabinetIndent.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnCabinetIndent.Name = "spnCabinetIndent"
        Me.spnCabinetIndent.Size = New System.Drawing.Size(80, 21)
        Me.spnCabinetIndent.TabIndex = 9
        Me.spnCabinetIndent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'spnCabinetSpaceAfter
        '
        Me.spnCabinetSpaceAfter.DecimalPlaces = 2
        Me.spnCabinetSpaceAfter.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnCabinetSpaceAfter.Location = New System.Drawing.Point(104, 109)
        Me.spnCabinetSpaceAfter.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnCabinetSpaceAfter.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnCabinetSpaceAfter.Name = "spnCabinetSpaceAfter"
        Me.spnCabinetSpaceAfter.Size = New System.Drawing.Size(80, 21)
        Me.spnCabinetSpaceAfter.TabIndex = 7
        Me.spnCabinetSpaceAfter.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'spnCabinetSpaceBefore
        '
        Me.spnCabinetSpaceBefore.DecimalPlaces = 2
        Me.spnCabinetSpaceBefore.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnCabinetSpaceBefore.Location = New System.Drawing.Point(104, 82)
        Me.spnCabinetSpaceBefore.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnCabinetSpaceBefore.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnCabinetSpaceBefore.Name = "spnCabinetSpaceBefore"
        Me.spnCabinetSpaceBefore.Size = New System.Drawing.Size(80, 21)
        Me.spnCabinetSpaceBefore.TabIndex = 5
        Me.spnCabinetSpaceBefore.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SsGroupBox1
        '
        Me.SsGroupBox1.Controls.Add(Me.chkCabinetUnderline)
        Me.SsGroupBox1.Controls.Add(Me.chkCabinetItalic)
        Me.SsGroupBox1.Controls.Add(Me.chkCabinetBold)
        Me.SsGroupBox1.ForwardFocus = True
        Me.SsGroupBox1.Location = New System.Drawing.Point(352, 13)
        Me.SsGroupBox1.Name = "SsGroupBox1"
        Me.SsGroupBox1.Size = New System.Drawing.Size(145, 99)
        Me.SsGroupBox1.TabIndex = 12
        Me.SsGroupBox1.Text = "Character Style"
        '
        'chkCabinetUnderline
        '
        Me.chkCabinetUnderline.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkCabinetUnderline.Checked = False
        Me.chkCabinetUnderline.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkCabinetUnderline.Location = New System.Drawing.Point(17, 67)
        Me.chkCabinetUnderline.Name = "chkCabinetUnderline"
        Me.chkCabinetUnderline.Size = New System.Drawing.Size(84, 16)
        Me.chkCabinetUnderline.TabIndex = 2
        Me.chkCabinetUnderline.Text = "Underline"
        '
        'chkCabinetItalic
        '
        Me.chkCabinetItalic.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkCabinetItalic.Checked = False
        Me.chkCabinetItalic.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkCabinetItalic.Location = New System.Drawing.Point(17, 45)
        Me.chkCabinetItalic.Name = "chkCabinetItalic"
        Me.chkCabinetItalic.Size = New System.Drawing.Size(57, 16)
        Me.chkCabinetItalic.TabIndex = 1
        Me.chkCabinetItalic.Text = "Italic"
        '
        'chkCabinetBold
        '
        Me.chkCabinetBold.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkCabinetBold.Checked = False
        Me.chkCabinetBold.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkCabinetBold.Location = New System.Drawing.Point(17, 23)
        Me.chkCabinetBold.Name = "chkCabinetBold"
        Me.chkCabinetBold.Size = New System.Drawing.Size(56, 16)
        Me.chkCabinetBold.TabIndex = 0
        Me.chkCabinetBold.Text = "Bold"
        '
        'lblCabinetPageBreak
        '
        Me.lblCabinetPageBreak.AutoSize = True
        Me.lblCabinetPageBreak.Location = New System.Drawing.Point(9, 166)
        Me.lblCabinetPageBreak.Name = "lblCabinetPageBreak"
        Me.lblCabinetPageBreak.Size = New System.Drawing.Size(74, 15)
        Me.lblCabinetPageBreak.TabIndex = 10
        Me.lblCabinetPageBreak.Text = "Page Break:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 138)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 15)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Indent:"
        '
        'lblCabinetSpaceAfter
        '
        Me.lblCabinetSpaceAfter.AutoSize = True
        Me.lblCabinetSpaceAfter.Location = New System.Drawing.Point(9, 111)
        Me.lblCabinetSpaceAfter.Name = "lblCabinetSpaceAfter"
        Me.lblCabinetSpaceAfter.Size = New System.Drawing.Size(71, 15)
        Me.lblCabinetSpaceAfter.TabIndex = 6
        Me.lblCabinetSpaceAfter.Text = "Space After:"
        '
        'lblCabinetSpaceBefore
        '
        Me.lblCabinetSpaceBefore.AutoSize = True
        Me.lblCabinetSpaceBefore.Location = New System.Drawing.Point(9, 84)
        Me.lblCabinetSpaceBefore.Name = "lblCabinetSpaceBefore"
        Me.lblCabinetSpaceBefore.Size = New System.Drawing.Size(84, 15)
        Me.lblCabinetSpaceBefore.TabIndex = 4
        Me.lblCabinetSpaceBefore.Text = "Space Before:"
        '
        'lblCabinetFontSize
        '
        Me.lblCabinetFontSize.AutoSize = True
        Me.lblCabinetFontSize.Location = New System.Drawing.Point(9, 56)
        Me.lblCabinetFontSize.Name = "lblCabinetFontSize"
        Me.lblCabinetFontSize.Size = New System.Drawing.Size(60, 15)
        Me.lblCabinetFontSize.TabIndex = 2
        Me.lblCabinetFontSize.Text = "Font Size:"
        '
        'lblCabinetFont
        '
        Me.lblCabinetFont.AutoSize = True
        Me.lblCabinetFont.Location = New System.Drawing.Point(9, 25)
        Me.lblCabinetFont.Name = "lblCabinetFont"
        Me.lblCabinetFont.Size = New System.Drawing.Size(34, 15)
        Me.lblCabinetFont.TabIndex = 0
        Me.lblCabinetFont.Text = "Font:"
        '
        'tabDrawers
        '
        Me.tabDrawers.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabDrawers.Controls.Add(Me.cboDrawerFontSize)
        Me.tabDrawers.Controls.Add(Me.cboDrawerFont)
        Me.tabDrawers.Controls.Add(Me.cboDrawerPageBreaks)
        Me.tabDrawers.Controls.Add(Me.spnDrawerIndent)
        Me.tabDrawers.Controls.Add(Me.spnDrawerSpaceAfter)
        Me.tabDrawers.Controls.Add(Me.spnDrawerSpaceBefore)
        Me.tabDrawers.Controls.Add(Me.SsGroupBox2)
        Me.tabDrawers.Controls.Add(Me.lblDrawerPageBreak)
        Me.tabDrawers.Controls.Add(Me.Label8)
        Me.tabDrawers.Controls.Add(Me.Label9)
        Me.tabDrawers.Controls.Add(Me.Label10)
        Me.tabDrawers.Controls.Add(Me.Label11)
        Me.tabDrawers.Controls.Add(Me.Label12)
        Me.tabDrawers.Location = New System.Drawing.Point(4, 24)
        Me.tabDrawers.Name = "tabDrawers"
        Me.tabDrawers.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDrawers.Size = New System.Drawing.Size(515, 209)
        Me.tabDrawers.TabIndex = 1
        Me.tabDrawers.Text = "Drawers"
        '
        'cboDrawerFontSize
        '
        Me.cboDrawerFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDrawerFontSize.Location = New System.Drawing.Point(104, 51)
        Me.cboDrawerFontSize.Name = "cboDrawerFontSize"
        Me.cboDrawerFontSize.SelectedIndex = -1
        Me.cboDrawerFontSize.SelectedItem = Nothing
        Me.cboDrawerFontSize.SelectionLength = 0
        Me.cboDrawerFontSize.SelectionStart = 0
        Me.cboDrawerFontSize.Size = New System.Drawing.Size(80, 23)
        Me.cboDrawerFontSize.TabIndex = 4
        '
        'cboDrawerFont
        '
        Me.cboDrawerFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboDrawerFont.Location = New System.Drawing.Point(104, 20)
        Me.cboDrawerFont.Name = "cboDrawerFont"
        Me.cboDrawerFont.SelectedIndex = -1
        Me.cboDrawerFont.SelectedItem = Nothing
        Me.cboDrawerFont.SelectionLength = 0
        Me.cboDrawerFont.SelectionStart = 0
        Me.cboDrawerFont.Size = New System.Drawing.Size(226, 23)
        Me.cboDrawerFont.TabIndex = 2
        '
        'cboDrawerPageBreaks
        '
        Me.cboDrawerPageBreaks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDrawerPageBreaks.Location = New System.Drawing.Point(104, 163)
        Me.cboDrawerPageBreaks.Name = "cboDrawerPageBreaks"
        Me.cboDrawerPageBreaks.SelectedIndex = -1
        Me.cboDrawerPageBreaks.SelectedItem = Nothing
        Me.cboDrawerPageBreaks.SelectionLength = 0
        Me.cboDrawerPageBreaks.SelectionStart = 0
        Me.cboDrawerPageBreaks.Size = New System.Drawing.Size(226, 23)
        Me.cboDrawerPageBreaks.TabIndex = 12
        '
        'spnDrawerIndent
        '
        Me.spnDrawerIndent.DecimalPlaces = 2
        Me.spnDrawerIndent.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnDrawerIndent.Location = New System.Drawing.Point(104, 136)
        Me.spnDrawerIndent.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnDrawerIndent.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnDrawerIndent.Name = "spnDrawerIndent"
        Me.spnDrawerIndent.Size = New System.Drawing.Size(80, 20)
        Me.spnDrawerIndent.TabIndex = 10
        Me.spnDrawerIndent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'spnDrawerSpaceAfter
        '
        Me.spnDrawerSpaceAfter.DecimalPlaces = 2
        Me.spnDrawerSpaceAfter.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnDrawerSpaceAfter.Location = New System.Drawing.Point(104, 109)
        Me.spnDrawerSpaceAfter.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnDrawerSpaceAfter.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnDrawerSpaceAfter.Name = "spnDrawerSpaceAfter"
        Me.spnDrawerSpaceAfter.Size = New System.Drawing.Size(80, 20)
        Me.spnDrawerSpaceAfter.TabIndex = 8
        Me.spnDrawerSpaceAfter.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'spnDrawerSpaceBefore
        '
        Me.spnDrawerSpaceBefore.DecimalPlaces = 2
        Me.spnDrawerSpaceBefore.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnDrawerSpaceBefore.Location = New System.Drawing.Point(104, 82)
        Me.spnDrawerSpaceBefore.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnDrawerSpaceBefore.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnDrawerSpaceBefore.Name = "spnDrawerSpaceBefore"
        Me.spnDrawerSpaceBefore.Size = New System.Drawing.Size(80, 20)
        Me.spnDrawerSpaceBefore.TabIndex = 6
        Me.spnDrawerSpaceBefore.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SsGroupBox2
        '
        Me.SsGroupBox2.Controls.Add(Me.chkDrawerUnderline)
        Me.SsGroupBox2.Controls.Add(Me.chkDrawerBold)
        Me.SsGroupBox2.Controls.Add(Me.chkDrawerItalic)
        Me.SsGroupBox2.ForwardFocus = True
        Me.SsGroupBox2.Location = New System.Drawing.Point(352, 13)
        Me.SsGroupBox2.Name = "SsGroupBox2"
        Me.SsGroupBox2.Size = New System.Drawing.Size(145, 99)
        Me.SsGroupBox2.TabIndex = 0
        Me.SsGroupBox2.Text = "Character Style"
        '
        'chkDrawerUnderline
        '
        Me.chkDrawerUnderline.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkDrawerUnderline.Checked = False
        Me.chkDrawerUnderline.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkDrawerUnderline.Location = New System.Drawing.Point(17, 67)
        Me.chkDrawerUnderline.Name = "chkDrawerUnderline"
        Me.chkDrawerUnderline.Size = New System.Drawing.Size(80, 16)
        Me.chkDrawerUnderline.TabIndex = 2
        Me.chkDrawerUnderline.Text = "Underline"
        '
        'chkDrawerBold
        '
        Me.chkDrawerBold.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkDrawerBold.Checked = False
        Me.chkDrawerBold.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkDrawerBold.Location = New System.Drawing.Point(17, 23)
        Me.chkDrawerBold.Name = "chkDrawerBold"
        Me.chkDrawerBold.Size = New System.Drawing.Size(54, 16)
        Me.chkDrawerBold.TabIndex = 0
        Me.chkDrawerBold.Text = "Bold"
        '
        'chkDrawerItalic
        '
        Me.chkDrawerItalic.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkDrawerItalic.Checked = False
        Me.chkDrawerItalic.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkDrawerItalic.Location = New System.Drawing.Point(17, 45)
        Me.chkDrawerItalic.Name = "chkDrawerItalic"
        Me.chkDrawerItalic.Size = New System.Drawing.Size(55, 16)
        Me.chkDrawerItalic.TabIndex = 1
        Me.chkDrawerItalic.Text = "Italic"
        '
        'lblDrawerPageBreak
        '
        Me.lblDrawerPageBreak.AutoSize = True
        Me.lblDrawerPageBreak.Location = New System.Drawing.Point(9, 166)
        Me.lblDrawerPageBreak.Name = "lblDrawerPageBreak"
        Me.lblDrawerPageBreak.Size = New System.Drawing.Size(74, 15)
        Me.lblDrawerPageBreak.TabIndex = 11
        Me.lblDrawerPageBreak.Text = "Page Break:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 15)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Indent:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 15)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Space After:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 84)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 15)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Space Before:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 15)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Font Size:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 15)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Font:"
        '
        'tabFolders
        '
        Me.tabFolders.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabFolders.Controls.Add(Me.cboFolderFontSize)
        Me.tabFolders.Controls.Add(Me.cboFolderFont)
        Me.tabFolders.Controls.Add(Me.cboFolderPageBreaks)
        Me.tabFolders.Controls.Add(Me.spnFolderIndent)
        Me.tabFolders.Controls.Add(Me.spnFolderSpaceAfter)
        Me.tabFolders.Controls.Add(Me.spnFolderSpaceBefore)
        Me.tabFolders.Controls.Add(Me.SsGroupBox3)
        Me.tabFolders.Controls.Add(Me.lblFolderPageBreak)
        Me.tabFolders.Controls.Add(Me.Label13)
        Me.tabFolders.Controls.Add(Me.Label14)
        Me.tabFolders.Controls.Add(Me.Label15)
        Me.tabFolders.Controls.Add(Me.Label16)
        Me.tabFolders.Controls.Add(Me.Label17)
        Me.tabFolders.Location = New System.Drawing.Point(4, 24)
        Me.tabFolders.Name = "tabFolders"
        Me.tabFolders.Size = New System.Drawing.Size(515, 209)
        Me.tabFolders.TabIndex = 2
        Me.tabFolders.Text = "Folders"
        '
        'cboFolderFontSize
        '
        Me.cboFolderFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFolderFontSize.Location = New System.Drawing.Point(104, 51)
        Me.cboFolderFontSize.Name = "cboFolderFontSize"
        Me.cboFolderFontSize.SelectedIndex = -1
        Me.cboFolderFontSize.SelectedItem = Nothing
        Me.cboFolderFontSize.SelectionLength = 0
        Me.cboFolderFontSize.SelectionStart = 0
        Me.cboFolderFontSize.Size = New System.Drawing.Size(80, 23)
        Me.cboFolderFontSize.TabIndex = 3
        '
        'cboFolderFont
        '
        Me.cboFolderFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboFolderFont.Location = New System.Drawing.Point(104, 20)
        Me.cboFolderFont.Name = "cboFolderFont"
        Me.cboFolderFont.SelectedIndex = -1
        Me.cboFolderFont.SelectedItem = Nothing
        Me.cboFolderFont.SelectionLength = 0
        Me.cboFolderFont.SelectionStart = 0
        Me.cboFolderFont.Size = New System.Drawing.Size(226, 23)
        Me.cboFolderFont.TabIndex = 1
        '
        'cboFolderPageBreaks
        '
        Me.cboFolderPageBreaks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFolderPageBreaks.Location = New System.Drawing.Point(104, 163)
        Me.cboFolderPageBreaks.Name = "cboFolderPageBreaks"
        Me.cboFolderPageBreaks.SelectedIndex = -1
        Me.cboFolderPageBreaks.SelectedItem = Nothing
        Me.cboFolderPageBreaks.SelectionLength = 0
        Me.cboFolderPageBreaks.SelectionStart = 0
        Me.cboFolderPageBreaks.Size = New System.Drawing.Size(226, 23)
        Me.cboFolderPageBreaks.TabIndex = 11
        '
        'spnFolderIndent
        '
        Me.spnFolderIndent.DecimalPlaces = 2
        Me.spnFolderIndent.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnFolderIndent.Location = New System.Drawing.Point(104, 136)
        Me.spnFolderIndent.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnFolderIndent.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnFolderIndent.Name = "spnFolderIndent"
        Me.spnFolderIndent.Size = New System.Drawing.Size(80, 20)
        Me.spnFolderIndent.TabIndex = 9
        Me.spnFolderIndent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'spnFolderSpaceAfter
        '
        Me.spnFolderSpaceAfter.DecimalPlaces = 2
        Me.spnFolderSpaceAfter.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnFolderSpaceAfter.Location = New System.Drawing.Point(104, 109)
        Me.spnFolderSpaceAfter.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnFolderSpaceAfter.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnFolderSpaceAfter.Name = "spnFolderSpaceAfter"
        Me.spnFolderSpaceAfter.Size = New System.Drawing.Size(80, 20)
        Me.spnFolderSpaceAfter.TabIndex = 7
        Me.spnFolderSpaceAfter.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'spnFolderSpaceBefore
        '
        Me.spnFolderSpaceBefore.DecimalPlaces = 2
        Me.spnFolderSpaceBefore.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnFolderSpaceBefore.Location = New System.Drawing.Point(104, 82)
        Me.spnFolderSpaceBefore.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnFolderSpaceBefore.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnFolderSpaceBefore.Name = "spnFolderSpaceBefore"
        Me.spnFolderSpaceBefore.Size = New System.Drawing.Size(80, 20)
        Me.spnFolderSpaceBefore.TabIndex = 5
        Me.spnFolderSpaceBefore.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SsGroupBox3
        '
        Me.SsGroupBox3.Controls.Add(Me.chkFolderUnderline)
        Me.SsGroupBox3.Controls.Add(Me.chkFolderBold)
        Me.SsGroupBox3.Controls.Add(Me.chkFolderItalic)
        Me.SsGroupBox3.ForwardFocus = True
        Me.SsGroupBox3.Location = New System.Drawing.Point(352, 13)
        Me.SsGroupBox3.Name = "SsGroupBox3"
        Me.SsGroupBox3.Size = New System.Drawing.Size(145, 99)
        Me.SsGroupBox3.TabIndex = 12
        Me.SsGroupBox3.Text = "Character Style"
        '
        'chkFolderUnderline
        '
        Me.chkFolderUnderline.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkFolderUnderline.Checked = False
        Me.chkFolderUnderline.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkFolderUnderline.Location = New System.Drawing.Point(17, 67)
        Me.chkFolderUnderline.Name = "chkFolderUnderline"
        Me.chkFolderUnderline.Size = New System.Drawing.Size(80, 16)
        Me.chkFolderUnderline.TabIndex = 2
        Me.chkFolderUnderline.Text = "Underline"
        '
        'chkFolderBold
        '
        Me.chkFolderBold.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkFolderBold.Checked = False
        Me.chkFolderBold.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkFolderBold.Location = New System.Drawing.Point(17, 23)
        Me.chkFolderBold.Name = "chkFolderBold"
        Me.chkFolderBold.Size = New System.Drawing.Size(54, 16)
        Me.chkFolderBold.TabIndex = 0
        Me.chkFolderBold.Text = "Bold"
        '
        'chkFolderItalic
        '
        Me.chkFolderItalic.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkFolderItalic.Checked = False
        Me.chkFolderItalic.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkFolderItalic.Location = New System.Drawing.Point(17, 45)
        Me.chkFolderItalic.Name = "chkFolderItalic"
        Me.chkFolderItalic.Size = New System.Drawing.Size(55, 16)
        Me.chkFolderItalic.TabIndex = 1
        Me.chkFolderItalic.Text = "Italic"
        '
        'lblFolderPageBreak
        '
        Me.lblFolderPageBreak.AutoSize = True
        Me.lblFolderPageBreak.Location = New System.Drawing.Point(9, 166)
        Me.lblFolderPageBreak.Name = "lblFolderPageBreak"
        Me.lblFolderPageBreak.Size = New System.Drawing.Size(74, 15)
        Me.lblFolderPageBreak.TabIndex = 10
        Me.lblFolderPageBreak.Text = "Page Break:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 138)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 15)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Indent:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 111)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 15)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Space After:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 84)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 15)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Space Before:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 15)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Font Size:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(9, 25)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 15)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Font:"
        '
        'tabItems
        '
        Me.tabItems.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabItems.Controls.Add(Me.cboItemFontSize)
        Me.tabItems.Controls.Add(Me.cboItemFont)
        Me.tabItems.Controls.Add(Me.cboItemPageBreaks)
        Me.tabItems.Controls.Add(Me.spnItemIndent)
        Me.tabItems.Controls.Add(Me.spnItemSpaceAfter)
        Me.tabItems.Controls.Add(Me.spnItemSpaceBefore)
        Me.tabItems.Controls.Add(Me.SsGroupBox4)
        Me.tabItems.Controls.Add(Me.lblItemPageBreak)
        Me.tabItems.Controls.Add(Me.Label18)
        Me.tabItems.Controls.Add(Me.Label19)
        Me.tabItems.Controls.Add(Me.Label20)
        Me.tabItems.Controls.Add(Me.Label21)
        Me.tabItems.Controls.Add(Me.Label22)
        Me.tabItems.Location = New System.Drawing.Point(4, 24)
        Me.tabItems.Name = "tabItems"
        Me.tabItems.Size = New System.Drawing.Size(515, 209)
        Me.tabItems.TabIndex = 3
        Me.tabItems.Text = "Items"
        '
        'cboItemFontSize
        '
        Me.cboItemFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItemFontSize.Location = New System.Drawing.Point(104, 51)
        Me.cboItemFontSize.Name = "cboItemFontSize"
        Me.cboItemFontSize.SelectedIndex = -1
        Me.cboItemFontSize.SelectedItem = Nothing
        Me.cboItemFontSize.SelectionLength = 0
        Me.cboItemFontSize.SelectionStart = 0
        Me.cboItemFontSize.Size = New System.Drawing.Size(80, 23)
        Me.cboItemFontSize.TabIndex = 3
        '
        'cboItemFont
        '
        Me.cboItemFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboItemFont.Location = New System.Drawing.Point(104, 20)
        Me.cboItemFont.Name = "cboItemFont"
        Me.cboItemFont.SelectedIndex = -1
        Me.cboItemFont.SelectedItem = Nothing
        Me.cboItemFont.SelectionLength = 0
        Me.cboItemFont.SelectionStart = 0
        Me.cboItemFont.Size = New System.Drawing.Size(226, 23)
        Me.cboItemFont.TabIndex = 1
        '
        'cboItemPageBreaks
        '
        Me.cboItemPageBreaks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItemPageBreaks.Location = New System.Drawing.Point(104, 163)
        Me.cboItemPageBreaks.Name = "cboItemPageBreaks"
        Me.cboItemPageBreaks.SelectedIndex = -1
        Me.cboItemPageBreaks.SelectedItem = Nothing
        Me.cboItemPageBreaks.SelectionLength = 0
        Me.cboItemPageBreaks.SelectionStart = 0
        Me.cboItemPageBreaks.Size = New System.Drawing.Size(226, 23)
        Me.cboItemPageBreaks.TabIndex = 11
        '
        'spnItemIndent
        '
        Me.spnItemIndent.DecimalPlaces = 2
        Me.spnItemIndent.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnItemIndent.Location = New System.Drawing.Point(104, 136)
        Me.spnItemIndent.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnItemIndent.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnItemIndent.Name = "spnItemIndent"
        Me.spnItemIndent.Size = New System.Drawing.Size(80, 20)
        Me.spnItemIndent.TabIndex = 9
        Me.spnItemIndent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'spnItemSpaceAfter
        '
        Me.spnItemSpaceAfter.DecimalPlaces = 2
        Me.spnItemSpaceAfter.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnItemSpaceAfter.Location = New System.Drawing.Point(104, 109)
        Me.spnItemSpaceAfter.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnItemSpaceAfter.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnItemSpaceAfter.Name = "spnItemSpaceAfter"
        Me.spnItemSpaceAfter.Size = New System.Drawing.Size(80, 20)
        Me.spnItemSpaceAfter.TabIndex = 7
        Me.spnItemSpaceAfter.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'spnItemSpaceBefore
        '
        Me.spnItemSpaceBefore.DecimalPlaces = 2
        Me.spnItemSpaceBefore.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnItemSpaceBefore.Location = New System.Drawing.Point(104, 82)
        Me.spnItemSpaceBefore.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnItemSpaceBefore.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnItemSpaceBefore.Name = "spnItemSpaceBefore"
        Me.spnItemSpaceBefore.Size = New System.Drawing.Size(80, 20)
        Me.spnItemSpaceBefore.TabIndex = 5
        Me.spnItemSpaceBefore.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SsGroupBox4
        '
        Me.SsGroupBox4.Controls.Add(Me.chkItemItalic)
        Me.SsGroupBox4.Controls.Add(Me.chkItemUnderline)
        Me.SsGroupBox4.Controls.Add(Me.chkItemBold)
        Me.SsGroupBox4.ForwardFocus = True
        Me.SsGroupBox4.Location = New System.Drawing.Point(352, 13)
        Me.SsGroupBox4.Name = "SsGroupBox4"
        Me.SsGroupBox4.Size = New System.Drawing.Size(145, 99)
        Me.SsGroupBox4.TabIndex = 12
        Me.SsGroupBox4.Text = "Character Style"
        '
        'chkItemItalic
        '
        Me.chkItemItalic.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkItemItalic.Checked = False
        Me.chkItemItalic.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkItemItalic.Location = New System.Drawing.Point(17, 45)
        Me.chkItemItalic.Name = "chkItemItalic"
        Me.chkItemItalic.Size = New System.Drawing.Size(55, 16)
        Me.chkItemItalic.TabIndex = 1
        Me.chkItemItalic.Text = "Italic"
        '
        'chkItemUnderline
        '
        Me.chkItemUnderline.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkItemUnderline.Checked = False
        Me.chkItemUnderline.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkItemUnderline.Location = New System.Drawing.Point(17, 67)
        Me.chkItemUnderline.Name = "chkItemUnderline"
        Me.chkItemUnderline.Size = New System.Drawing.Size(80, 16)
        Me.chkItemUnderline.TabIndex = 2
        Me.chkItemUnderline.Text = "Underline"
        '
        'chkItemBold
        '
        Me.chkItemBold.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkItemBold.Checked = False
        Me.chkItemBold.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkItemBold.Location = New System.Drawing.Point(17, 23)
        Me.chkItemBold.Name = "chkItemBold"
        Me.chkItemBold.Size = New System.Drawing.Size(54, 16)
        Me.chkItemBold.TabIndex = 0
        Me.chkItemBold.Text = "Bold"
        '
        'lblItemPageBreak
        '
        Me.lblItemPageBreak.AutoSize = True
        Me.lblItemPageBreak.Location = New System.Drawing.Point(9, 166)
        Me.lblItemPageBreak.Name = "lblItemPageBreak"
        Me.lblItemPageBreak.Size = New System.Drawing.Size(74, 15)
        Me.lblItemPageBreak.TabIndex = 10
        Me.lblItemPageBreak.Text = "Page Break:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 138)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 15)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Indent:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(9, 111)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(71, 15)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Space After:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(9, 84)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 15)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "Space Before:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(9, 56)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 15)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Font Size:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(9, 25)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 15)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Font:"
        '
        'tabContents
        '
        Me.tabContents.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabContents.Controls.Add(Me.cboEnforceFont)
        Me.tabContents.Controls.Add(Me.cboContentsFontSize)
        Me.tabContents.Controls.Add(Me.cboContentsFont)
        Me.tabContents.Controls.Add(Me.gbxBorders)
        Me.tabContents.Controls.Add(Me.spnContentsIndent)
        Me.tabContents.Controls.Add(Me.Label23)
        Me.tabContents.Controls.Add(Me.Label26)
        Me.tabContents.Controls.Add(Me.Label27)
        Me.tabContents.Location = New System.Drawing.Point(4, 24)
        Me.tabContents.Name = "tabContents"
        Me.tabContents.Size = New System.Drawing.Size(515, 209)
        Me.tabContents.TabIndex = 4
        Me.tabContents.Text = "Contents"
        '
        'cboEnforceFont
        '
        Me.cboEnforceFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnforceFont.Location = New System.Drawing.Point(190, 51)
        Me.cboEnforceFont.Name = "cboEnforceFont"
        Me.cboEnforceFont.SelectedIndex = -1
        Me.cboEnforceFont.SelectedItem = Nothing
        Me.cboEnforceFont.SelectionLength = 0
        Me.cboEnforceFont.SelectionStart = 0
        Me.cboEnforceFont.Size = New System.Drawing.Size(266, 23)
        Me.cboEnforceFont.TabIndex = 4
        '
        'cboContentsFontSize
        '
        Me.cboContentsFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContentsFontSize.Location = New System.Drawing.Point(104, 51)
        Me.cboContentsFontSize.Name = "cboContentsFontSize"
        Me.cboContentsFontSize.SelectedIndex = -1
        Me.cboContentsFontSize.SelectedItem = Nothing
        Me.cboContentsFontSize.SelectionLength = 0
        Me.cboContentsFontSize.SelectionStart = 0
        Me.cboContentsFontSize.Size = New System.Drawing.Size(80, 23)
        Me.cboContentsFontSize.TabIndex = 3
        '
        'cboContentsFont
        '
        Me.cboContentsFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboContentsFont.Location = New System.Drawing.Point(104, 20)
        Me.cboContentsFont.Name = "cboContentsFont"
        Me.cboContentsFont.SelectedIndex = -1
        Me.cboContentsFont.SelectedItem = Nothing
        Me.cboContentsFont.SelectionLength = 0
        Me.cboContentsFont.SelectionStart = 0
        Me.cboContentsFont.Size = New System.Drawing.Size(226, 23)
        Me.cboContentsFont.TabIndex = 1
        '
        'gbxBorders
        '
        Me.gbxBorders.Controls.Add(Me.chkLineAfter)
        Me.gbxBorders.Controls.Add(Me.spnContentsSpaceAfter)
        Me.gbxBorders.Controls.Add(Me.chkLineBefore)
        Me.gbxBorders.Controls.Add(Me.Label25)
        Me.gbxBorders.Controls.Add(Me.Label24)
        Me.gbxBorders.Controls.Add(Me.spnContentsSpaceBefore)
        Me.gbxBorders.ForwardFocus = True
        Me.gbxBorders.Location = New System.Drawing.Point(12, 113)
        Me.gbxBorders.Name = "gbxBorders"
        Me.gbxBorders.Size = New System.Drawing.Size(447, 82)
        Me.gbxBorders.TabIndex = 7
        Me.gbxBorders.Text = "Body Text Spacing and Borders"
        '
        'chkLineAfter
        '
        Me.chkLineAfter.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkLineAfter.Checked = False
        Me.chkLineAfter.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkLineAfter.Location = New System.Drawing.Point(301, 50)
        Me.chkLineAfter.Name = "chkLineAfter"
        Me.chkLineAfter.Size = New System.Drawing.Size(125, 16)
        Me.chkLineAfter.TabIndex = 5
        Me.chkLineAfter.Text = "Draw border below"
        '
        'spnContentsSpaceAfter
        '
        Me.spnContentsSpaceAfter.DecimalPlaces = 2
        Me.spnContentsSpaceAfter.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnContentsSpaceAfter.Location = New System.Drawing.Point(184, 48)
        Me.spnContentsSpaceAfter.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnContentsSpaceAfter.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnContentsSpaceAfter.Name = "spnContentsSpaceAfter"
        Me.spnContentsSpaceAfter.Size = New System.Drawing.Size(80, 20)
        Me.spnContentsSpaceAfter.TabIndex = 3
        Me.spnContentsSpaceAfter.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'chkLineBefore
        '
        Me.chkLineBefore.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkLineBefore.Checked = False
        Me.chkLineBefore.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkLineBefore.Location = New System.Drawing.Point(301, 23)
        Me.chkLineBefore.Name = "chkLineBefore"
        Me.chkLineBefore.Size = New System.Drawing.Size(126, 16)
        Me.chkLineBefore.TabIndex = 4
        Me.chkLineBefore.Text = "Draw border above"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(14, 23)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(164, 15)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Blank space above body text:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(14, 51)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(164, 15)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Blank space below body text:"
        '
        'spnContentsSpaceBefore
        '
        Me.spnContentsSpaceBefore.DecimalPlaces = 2
        Me.spnContentsSpaceBefore.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnContentsSpaceBefore.Location = New System.Drawing.Point(184, 21)
        Me.spnContentsSpaceBefore.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnContentsSpaceBefore.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnContentsSpaceBefore.Name = "spnContentsSpaceBefore"
        Me.spnContentsSpaceBefore.Size = New System.Drawing.Size(80, 20)
        Me.spnContentsSpaceBefore.TabIndex = 1
        Me.spnContentsSpaceBefore.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'spnContentsIndent
        '
        Me.spnContentsIndent.DecimalPlaces = 2
        Me.spnContentsIndent.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnContentsIndent.Location = New System.Drawing.Point(104, 82)
        Me.spnContentsIndent.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnContentsIndent.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnContentsIndent.Name = "spnContentsIndent"
        Me.spnContentsIndent.Size = New System.Drawing.Size(80, 20)
        Me.spnContentsIndent.TabIndex = 6
        Me.spnContentsIndent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(9, 83)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(44, 15)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Indent:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(9, 56)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(60, 15)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Font Size:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(9, 25)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(34, 15)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Font:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(13, 263)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 15)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "Page Layout"
        '
        'cboHeaderFontSize
        '
        Me.cboHeaderFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeaderFontSize.Location = New System.Drawing.Point(78, 54)
        Me.cboHeaderFontSize.Name = "cboHeaderFontSize"
        Me.cboHeaderFontSize.SelectedIndex = -1
        Me.cboHeaderFontSize.SelectedItem = Nothing
        Me.cboHeaderFontSize.SelectionLength = 0
        Me.cboHeaderFontSize.SelectionStart = 0
        Me.cboHeaderFontSize.Size = New System.Drawing.Size(73, 25)
        Me.cboHeaderFontSize.TabIndex = 3
        '
        'cboHeaderFont
        '
        Me.cboHeaderFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboHeaderFont.Location = New System.Drawing.Point(78, 23)
        Me.cboHeaderFont.Name = "cboHeaderFont"
        Me.cboHeaderFont.SelectedIndex = -1
        Me.cboHeaderFont.SelectedItem = Nothing
        Me.cboHeaderFont.SelectionLength = 0
        Me.cboHeaderFont.SelectionStart = 0
        Me.cboHeaderFont.Size = New System.Drawing.Size(231, 25)
        Me.cboHeaderFont.TabIndex = 1
        '
        'chkDatePages
        '
        Me.chkDatePages.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkDatePages.Checked = False
        Me.chkDatePages.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkDatePages.Location = New System.Drawing.Point(334, 58)
        Me.chkDatePages.Name = "chkDatePages"
        Me.chkDatePages.Size = New System.Drawing.Size(95, 16)
        Me.chkDatePages.TabIndex = 5
        Me.chkDatePages.Text = "Date Pages"
        '
        'chkNumberPages
        '
        Me.chkNumberPages.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkNumberPages.Checked = False
        Me.chkNumberPages.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkNumberPages.Location = New System.Drawing.Point(334, 27)
        Me.chkNumberPages.Name = "chkNumberPages"
        Me.chkNumberPages.Size = New System.Drawing.Size(113, 16)
        Me.chkNumberPages.TabIndex = 4
        Me.chkNumberPages.Text = "Number Pages"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Location = New System.Drawing.Point(12, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Font:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Location = New System.Drawing.Point(12, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Font Size:"
        '
        'grpMargins
        '
        Me.grpMargins.Controls.Add(Me.spnRightMargin)
        Me.grpMargins.Controls.Add(Me.spnLeftMargin)
        Me.grpMargins.Controls.Add(Me.spnBottomMargin)
        Me.grpMargins.Controls.Add(Me.spnTopMargin)
        Me.grpMargins.Controls.Add(Me.Label5)
        Me.grpMargins.Controls.Add(Me.Label6)
        Me.grpMargins.Controls.Add(Me.Label4)
        Me.grpMargins.Controls.Add(Me.Label7)
        Me.grpMargins.ForwardFocus = True
        Me.grpMargins.Location = New System.Drawing.Point(282, 287)
        Me.grpMargins.Name = "grpMargins"
        Me.grpMargins.Size = New System.Drawing.Size(253, 90)
        Me.grpMargins.TabIndex = 3
        Me.grpMargins.Text = "Margins"
        '
        'spnRightMargin
        '
        Me.spnRightMargin.DecimalPlaces = 1
        Me.spnRightMargin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.spnRightMargin.Location = New System.Drawing.Point(186, 53)
        Me.spnRightMargin.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spnRightMargin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnRightMargin.Name = "spnRightMargin"
        Me.spnRightMargin.Size = New System.Drawing.Size(56, 21)
        Me.spnRightMargin.TabIndex = 7
        Me.spnRightMargin.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'spnLeftMargin
        '
        Me.spnLeftMargin.DecimalPlaces = 1
        Me.spnLeftMargin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.spnLeftMargin.Location = New System.Drawing.Point(186, 25)
        Me.spnLeftMargin.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spnLeftMargin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnLeftMargin.Name = "spnLeftMargin"
        Me.spnLeftMargin.Size = New System.Drawing.Size(56, 21)
        Me.spnLeftMargin.TabIndex = 5
        Me.spnLeftMargin.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'spnBottomMargin
        '
        Me.spnBottomMargin.DecimalPlaces = 1
        Me.spnBottomMargin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.spnBottomMargin.Location = New System.Drawing.Point(69, 53)
        Me.spnBottomMargin.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spnBottomMargin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnBottomMargin.Name = "spnBottomMargin"
        Me.spnBottomMargin.Size = New System.Drawing.Size(56, 21)
        Me.spnBottomMargin.TabIndex = 3
        Me.spnBottomMargin.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'spnTopMargin
        '
        Me.spnTopMargin.DecimalPlaces = 1
        Me.spnTopMargin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.spnTopMargin.Location = New System.Drawing.Point(69, 25)
        Me.spnTopMargin.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spnTopMargin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnTopMargin.Name = "spnTopMargin"
        Me.spnTopMargin.Size = New System.Drawing.Size(56, 21)
        Me.spnTopMargin.TabIndex = 1
        Me.spnTopMargin.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Top:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(131, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 15)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Left:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Bottom:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(131, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Right:"
        '
        'grpPageSize
        '
        Me.grpPageSize.Controls.Add(Me.chkLandscape)
        Me.grpPageSize.Controls.Add(Me.spnHeight)
        Me.grpPageSize.Controls.Add(Me.spnWidth)
        Me.grpPageSize.Controls.Add(Me.lblWidth)
        Me.grpPageSize.Controls.Add(Me.lblHeight)
        Me.grpPageSize.ForwardFocus = True
        Me.grpPageSize.Location = New System.Drawing.Point(16, 287)
        Me.grpPageSize.Name = "grpPageSize"
        Me.grpPageSize.Size = New System.Drawing.Size(257, 90)
        Me.grpPageSize.TabIndex = 2
        Me.grpPageSize.Text = "Page Size"
        '
        'chkLandscape
        '
        Me.chkLandscape.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkLandscape.Checked = False
        Me.chkLandscape.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkLandscape.Location = New System.Drawing.Point(148, 55)
        Me.chkLandscape.Name = "chkLandscape"
        Me.chkLandscape.Size = New System.Drawing.Size(91, 16)
        Me.chkLandscape.TabIndex = 4
        Me.chkLandscape.Text = "Landscape"
        '
        'spnHeight
        '
        Me.spnHeight.DecimalPlaces = 2
        Me.spnHeight.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.spnHeight.Location = New System.Drawing.Point(66, 53)
        Me.spnHeight.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.spnHeight.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spnHeight.Name = "spnHeight"
        Me.spnHeight.Size = New System.Drawing.Size(63, 21)
        Me.spnHeight.TabIndex = 3
        Me.spnHeight.Value = New Decimal(New Integer() {11, 0, 0, 0})
        '
        'spnWidth
        '
        Me.spnWidth.DecimalPlaces = 2
        Me.spnWidth.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.spnWidth.Location = New System.Drawing.Point(66, 25)
        Me.spnWidth.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.spnWidth.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spnWidth.Name = "spnWidth"
        Me.spnWidth.Size = New System.Drawing.Size(63, 21)
        Me.spnWidth.TabIndex = 1
        Me.spnWidth.Value = New Decimal(New Integer() {85, 0, 0, 65536})
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.BackColor = System.Drawing.SystemColors.Control
        Me.lblWidth.Location = New System.Drawing.Point(13, 28)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(41, 15)
        Me.lblWidth.TabIndex = 0
        Me.lblWidth.Text = "Width:"
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeight.Location = New System.Drawing.Point(13, 55)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(46, 15)
        Me.lblHeight.TabIndex = 2
        Me.lblHeight.Text = "Height:"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(455, 492)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 27)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'grpHeader
        '
        Me.grpHeader.Controls.Add(Me.cboHeaderFont)
        Me.grpHeader.Controls.Add(Me.Label3)
        Me.grpHeader.Controls.Add(Me.cboHeaderFontSize)
        Me.grpHeader.Controls.Add(Me.Label2)
        Me.grpHeader.Controls.Add(Me.chkDatePages)
        Me.grpHeader.Controls.Add(Me.chkNumberPages)
        Me.grpHeader.ForwardFocus = True
        Me.grpHeader.Location = New System.Drawing.Point(17, 388)
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Size = New System.Drawing.Size(519, 93)
        Me.grpHeader.TabIndex = 4
        Me.grpHeader.Text = "Header"
        '
        'Help_Button
        '
        Me.Help_Button.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.Help_Button.Location = New System.Drawing.Point(528, 0)
        Me.Help_Button.Name = "Help_Button"
        Me.Help_Button.Size = New System.Drawing.Size(18, 18)
        Me.Help_Button.TabIndex = 13
        '
        'frmReportOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(547, 529)
        Me.Controls.Add(Me.Help_Button)
        Me.Controls.Add(Me.grpHeader)
        Me.Controls.Add(Me.grpMargins)
        Me.Controls.Add(Me.grpPageSize)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Options"
        Me.TabControl1.ResumeLayout(False)
        Me.tabCabinets.ResumeLayout(False)
        Me.tabCabinets.PerformLayout()
        Me.SsGroupBox1.ResumeLayout(False)
        Me.tabDrawers.ResumeLayout(False)
        Me.tabDrawers.PerformLayout()
        Me.SsGroupBox2.ResumeLayout(False)
        Me.tabFolders.ResumeLayout(False)
        Me.tabFolders.PerformLayout()
        Me.SsGroupBox3.ResumeLayout(False)
        Me.tabItems.ResumeLayout(False)
        Me.tabItems.PerformLayout()
        Me.SsGroupBox4.ResumeLayout(False)
        Me.tabContents.ResumeLayout(False)
        Me.tabContents.PerformLayout()
        Me.gbxBorders.ResumeLayout(False)
        Me.gbxBorders.PerformLayout()
        Me.grpMargins.ResumeLayout(False)
        Me.grpMargins.PerformLayout()
        Me.grpPageSize.ResumeLayout(False)
        Me.grpPageSize.PerformLayout()
        Me.grpHeader.ResumeLayout(False)
        Me.grpHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabCabinets As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCabinetSpaceAfter As System.Windows.Forms.Label
    Friend WithEvents lblCabinetSpaceBefore As System.Windows.Forms.Label
    Friend WithEvents lblCabinetFontSize As System.Windows.Forms.Label
    Friend WithEvents lblCabinetFont As System.Windows.Forms.Label
    Friend WithEvents tabDrawers As System.Windows.Forms.TabPage
    Friend WithEvents tabFolders As System.Windows.Forms.TabPage
    Friend WithEvents tabItems As System.Windows.Forms.TabPage
    Friend WithEvents tabContents As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblCabinetPageBreak As System.Windows.Forms.Label
    Friend WithEvents lblDrawerPageBreak As System.Windows.Forms.Label
    Friend WithEvents lblFolderPageBreak As System.Windows.Forms.Label
    Friend WithEvents lblItemPageBreak As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents btnOK As SSButton
    Friend WithEvents grpPageSize As SSGroupBox
    Friend WithEvents grpMargins As SSGroupBox
    Friend WithEvents SsGroupBox1 As SSGroupBox
    Friend WithEvents spnWidth As SSNumericUpDown
    Friend WithEvents SsGroupBox2 As SSGroupBox
    Friend WithEvents SsGroupBox3 As SSGroupBox
    Friend WithEvents SsGroupBox4 As SSGroupBox
    Friend WithEvents spnHeight As SSNumericUpDown
    Friend WithEvents spnTopMargin As SSNumericUpDown
    Friend WithEvents spnBottomMargin As SSNumericUpDown
    Friend WithEvents spnLeftMargin As SSNumericUpDown
    Friend WithEvents spnRightMargin As SSNumericUpDown
    Friend WithEvents spnCabinetSpaceBefore As SSNumericUpDown
    Friend WithEvents spnCabinetIndent As SSNumericUpDown
    Friend WithEvents spnCabinetSpaceAfter As SSNumericUpDown
    Friend WithEvents spnDrawerIndent As SSNumericUpDown
    Friend WithEvents spnDrawerSpaceAfter As SSNumericUpDown
    Friend WithEvents spnDrawerSpaceBefore As SSNumericUpDown
    Friend WithEvents spnFolderIndent As SSNumericUpDown
    Friend WithEvents spnFolderSpaceAfter As SSNumericUpDown
    Friend WithEvents spnFolderSpaceBefore As SSNumericUpDown
    Friend WithEvents spnItemIndent As SSNumericUpDown
    Friend WithEvents spnItemSpaceAfter As SSNumericUpDown
    Friend WithEvents spnItemSpaceBefore As SSNumericUpDown
    Friend WithEvents spnContentsIndent As SSNumericUpDown
    Friend WithEvents spnContentsSpaceAfter As SSNumericUpDown
    Friend WithEvents spnContentsSpaceBefore As SSNumericUpDown
    Friend WithEvents chkLandscape As SSCheckBox
    Friend WithEvents chkDatePages As SSCheckBox
    Friend WithEvents chkNumberPages As SSCheckBox
    Friend WithEvents chkCabinetUnderline As SSCheckBox
    Friend WithEvents chkCabinetItalic As SSCheckBox
    Friend WithEvents chkCabinetBold As SSCheckBox
    Friend WithEvents chkDrawerUnderline As SSCheckBox
    Friend WithEvents chkDrawerItalic As SSCheckBox
    Friend WithEvents chkDrawerBold As SSCheckBox
    Friend WithEvents chkFolderUnderline As SSCheckBox
    Friend WithEvents chkFolderBold As SSCheckBox
    Friend WithEvents chkFolderItalic As SSCheckBox
    Friend WithEvents chkItemUnderline As SSCheckBox
    Friend WithEvents chkItemBold As SSCheckBox
    Friend WithEvents chkItemItalic As SSCheckBox
    Friend WithEvents gbxBorders As SSGroupBox
    Friend WithEvents chkLineAfter As SSCheckBox
    Friend WithEvents chkLineBefore As SSCheckBox
    Friend WithEvents cboHeaderFontSize As SSComboBox
    Friend WithEvents cboHeaderFont As SSComboBox
    Friend WithEvents grpHeader As SSGroupBox
    Friend WithEvents cboCabinetPageBreaks As SSComboBox
    Friend WithEvents cboDrawerPageBreaks As SSComboBox
    Friend WithEvents cboFolderPageBreaks As SSComboBox
    Friend WithEvents cboItemPageBreaks As SSComboBox
    Friend WithEvents cboCabinetFont As SSComboBox
    Friend WithEvents cboDrawerFont As SSComboBox
    Friend WithEvents cboFolderFont As SSComboBox
    Friend WithEvents cboItemFont As SSComboBox
    Friend WithEvents cboContentsFont As SSComboBox
    Friend WithEvents cboCabinetFontSize As SSComboBox
    Friend WithEvents cboDrawerFontSize As SSComboBox
    Friend WithEvents cboFolderFontSize As SSComboBox
    Friend WithEvents cboItemFontSize As SSComboBox
    Friend WithEvents cboContentsFontSize As SSComboBox
    Friend WithEvents cboEnforceFont As SSComboBox
    Friend WithEvents Help_Button As Filer_2012.HelpButton
End Class
