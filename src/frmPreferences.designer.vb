<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreferences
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
        Me.lblFont = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblMaxBackups = New System.Windows.Forms.Label
        Me.lblLinesInTextbox = New System.Windows.Forms.Label
        Me.HelpButton1 = New Filer_2012.HelpButton
        Me.btnOK = New Filer_2012.SSButton
        Me.chkBackupWhenClosingDB = New Filer_2012.SSCheckBox
        Me.chkMultilineCapturesTabs = New Filer_2012.SSCheckBox
        Me.chkEnableListboxTooltips = New Filer_2012.SSCheckBox
        Me.chkContentsOnBottom = New Filer_2012.SSCheckBox
        Me.chkCompactOnClose = New Filer_2012.SSCheckBox
        Me.chkShowToolbarText = New Filer_2012.SSCheckBox
        Me.chkLoadLastIndex = New Filer_2012.SSCheckBox
        Me.psOther = New Filer_2012.SSPreferencesSection
        Me.psOptions_OnOff = New Filer_2012.SSPreferencesSection
        Me.psProgramFont = New Filer_2012.SSPreferencesSection
        Me.psBackups = New Filer_2012.SSPreferencesSection
        Me.chkBackupOnSchedule = New Filer_2012.SSCheckBox
        Me.chkUseReportOptionsFont = New Filer_2012.SSCheckBox
        Me.spnBackupInterval = New Filer_2012.SSNumericUpDown
        Me.spnMaxBackups = New Filer_2012.SSNumericUpDown
        Me.nudLinesInTextbox = New Filer_2012.SSNumericUpDown
        Me.cboFont = New Filer_2012.SSComboBox
        Me.cboFontSize = New Filer_2012.SSComboBox
        Me.SsPreferencesSection1 = New Filer_2012.SSPreferencesSection
        Me.cboTheme = New Filer_2012.SSComboBox
        Me.lblTheme = New System.Windows.Forms.Label
        Me.chkOverwriteReports = New Filer_2012.SSCheckBox
        Me.SuspendLayout()
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.Location = New System.Drawing.Point(15, 44)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(34, 15)
        Me.lblFont.TabIndex = 1
        Me.lblFont.Text = "Font:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Font Size:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(171, 179)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(183, 15)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "minutes while database is open"
        '
        'lblMaxBackups
        '
        Me.lblMaxBackups.AutoSize = True
        Me.lblMaxBackups.Location = New System.Drawing.Point(38, 206)
        Me.lblMaxBackups.Name = "lblMaxBackups"
        Me.lblMaxBackups.Size = New System.Drawing.Size(161, 15)
        Me.lblMaxBackups.TabIndex = 11
        Me.lblMaxBackups.Text = "Number of backups to keep:"
        '
        'lblLinesInTextbox
        '
        Me.lblLinesInTextbox.AutoSize = True
        Me.lblLinesInTextbox.Location = New System.Drawing.Point(15, 447)
        Me.lblLinesInTextbox.Name = "lblLinesInTextbox"
        Me.lblLinesInTextbox.Size = New System.Drawing.Size(245, 15)
        Me.lblLinesInTextbox.TabIndex = 22
        Me.lblLinesInTextbox.Text = "Visible lines in multiline template textboxes:"
        '
        'HelpButton1
        '
        Me.HelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.HelpButton1.Location = New System.Drawing.Point(392, 2)
        Me.HelpButton1.Name = "HelpButton1"
        Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
        Me.HelpButton1.TabIndex = 28
        Me.HelpButton1.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(319, 545)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 27)
        Me.btnOK.TabIndex = 27
        Me.btnOK.Text = "OK"
        '
        'chkBackupWhenClosingDB
        '
        Me.chkBackupWhenClosingDB.AutoSize = True
        Me.chkBackupWhenClosingDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkBackupWhenClosingDB.Checked = False
        Me.chkBackupWhenClosingDB.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkBackupWhenClosingDB.Location = New System.Drawing.Point(18, 154)
        Me.chkBackupWhenClosingDB.Name = "chkBackupWhenClosingDB"
        Me.chkBackupWhenClosingDB.Size = New System.Drawing.Size(243, 16)
        Me.chkBackupWhenClosingDB.TabIndex = 7
        Me.chkBackupWhenClosingDB.Text = "Backup database every time it is closed"
        '
        'chkMultilineCapturesTabs
        '
        Me.chkMultilineCapturesTabs.AutoSize = True
        Me.chkMultilineCapturesTabs.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkMultilineCapturesTabs.Checked = False
        Me.chkMultilineCapturesTabs.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkMultilineCapturesTabs.Location = New System.Drawing.Point(18, 370)
        Me.chkMultilineCapturesTabs.Name = "chkMultilineCapturesTabs"
        Me.chkMultilineCapturesTabs.Size = New System.Drawing.Size(227, 16)
        Me.chkMultilineCapturesTabs.TabIndex = 19
        Me.chkMultilineCapturesTabs.Text = "Multiline template fields capture tabs"
        '
        'chkEnableListboxTooltips
        '
        Me.chkEnableListboxTooltips.AutoSize = True
        Me.chkEnableListboxTooltips.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkEnableListboxTooltips.Checked = False
        Me.chkEnableListboxTooltips.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkEnableListboxTooltips.Location = New System.Drawing.Point(18, 348)
        Me.chkEnableListboxTooltips.Name = "chkEnableListboxTooltips"
        Me.chkEnableListboxTooltips.Size = New System.Drawing.Size(158, 16)
        Me.chkEnableListboxTooltips.TabIndex = 18
        Me.chkEnableListboxTooltips.Text = "Enable listbox Tool Tips"
        '
        'chkContentsOnBottom
        '
        Me.chkContentsOnBottom.AutoSize = True
        Me.chkContentsOnBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkContentsOnBottom.Checked = False
        Me.chkContentsOnBottom.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkContentsOnBottom.Location = New System.Drawing.Point(18, 326)
        Me.chkContentsOnBottom.Name = "chkContentsOnBottom"
        Me.chkContentsOnBottom.Size = New System.Drawing.Size(233, 16)
        Me.chkContentsOnBottom.TabIndex = 17
        Me.chkContentsOnBottom.Text = "Display Contents on bottom of screen"
        '
        'chkCompactOnClose
        '
        Me.chkCompactOnClose.AutoSize = True
        Me.chkCompactOnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkCompactOnClose.Checked = False
        Me.chkCompactOnClose.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkCompactOnClose.Location = New System.Drawing.Point(18, 304)
        Me.chkCompactOnClose.Name = "chkCompactOnClose"
        Me.chkCompactOnClose.Size = New System.Drawing.Size(203, 16)
        Me.chkCompactOnClose.TabIndex = 16
        Me.chkCompactOnClose.Text = "Compact database when closed"
        '
        'chkShowToolbarText
        '
        Me.chkShowToolbarText.AutoSize = True
        Me.chkShowToolbarText.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkShowToolbarText.Checked = False
        Me.chkShowToolbarText.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkShowToolbarText.Location = New System.Drawing.Point(18, 282)
        Me.chkShowToolbarText.Name = "chkShowToolbarText"
        Me.chkShowToolbarText.Size = New System.Drawing.Size(181, 16)
        Me.chkShowToolbarText.TabIndex = 15
        Me.chkShowToolbarText.Text = "Show text with toolbar icons"
        '
        'chkLoadLastIndex
        '
        Me.chkLoadLastIndex.AutoSize = True
        Me.chkLoadLastIndex.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkLoadLastIndex.Checked = False
        Me.chkLoadLastIndex.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkLoadLastIndex.Location = New System.Drawing.Point(18, 260)
        Me.chkLoadLastIndex.Name = "chkLoadLastIndex"
        Me.chkLoadLastIndex.Size = New System.Drawing.Size(175, 16)
        Me.chkLoadLastIndex.TabIndex = 14
        Me.chkLoadLastIndex.Text = "Automatically open last file"
        '
        'psOther
        '
        Me.psOther.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.psOther.Location = New System.Drawing.Point(12, 416)
        Me.psOther.Name = "psOther"
        Me.psOther.Size = New System.Drawing.Size(384, 21)
        Me.psOther.TabIndex = 21
        Me.psOther.TabStop = False
        Me.psOther.Text = "Options (Other)"
        '
        'psOptions_OnOff
        '
        Me.psOptions_OnOff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.psOptions_OnOff.Location = New System.Drawing.Point(12, 231)
        Me.psOptions_OnOff.Name = "psOptions_OnOff"
        Me.psOptions_OnOff.Size = New System.Drawing.Size(384, 21)
        Me.psOptions_OnOff.TabIndex = 13
        Me.psOptions_OnOff.TabStop = False
        Me.psOptions_OnOff.Text = "Options (On/Off)"
        '
        'psProgramFont
        '
        Me.psProgramFont.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.psProgramFont.Location = New System.Drawing.Point(12, 12)
        Me.psProgramFont.Name = "psProgramFont"
        Me.psProgramFont.Size = New System.Drawing.Size(384, 21)
        Me.psProgramFont.TabIndex = 0
        Me.psProgramFont.TabStop = False
        Me.psProgramFont.Text = "Program Font"
        '
        'psBackups
        '
        Me.psBackups.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.psBackups.Location = New System.Drawing.Point(12, 125)
        Me.psBackups.Name = "psBackups"
        Me.psBackups.Size = New System.Drawing.Size(384, 21)
        Me.psBackups.TabIndex = 6
        Me.psBackups.TabStop = False
        Me.psBackups.Text = "Backups"
        '
        'chkBackupOnSchedule
        '
        Me.chkBackupOnSchedule.AutoSize = True
        Me.chkBackupOnSchedule.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkBackupOnSchedule.Checked = False
        Me.chkBackupOnSchedule.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkBackupOnSchedule.Location = New System.Drawing.Point(18, 179)
        Me.chkBackupOnSchedule.Name = "chkBackupOnSchedule"
        Me.chkBackupOnSchedule.Size = New System.Drawing.Size(105, 16)
        Me.chkBackupOnSchedule.TabIndex = 8
        Me.chkBackupOnSchedule.Text = "Backup every"
        '
        'chkUseReportOptionsFont
        '
        Me.chkUseReportOptionsFont.AutoSize = True
        Me.chkUseReportOptionsFont.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkUseReportOptionsFont.Checked = False
        Me.chkUseReportOptionsFont.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkUseReportOptionsFont.Location = New System.Drawing.Point(81, 103)
        Me.chkUseReportOptionsFont.Name = "chkUseReportOptionsFont"
        Me.chkUseReportOptionsFont.Size = New System.Drawing.Size(315, 16)
        Me.chkUseReportOptionsFont.TabIndex = 5
        Me.chkUseReportOptionsFont.Text = "Use Report Options Font and Font Size for Contents "
        '
        'spnBackupInterval
        '
        Me.spnBackupInterval.DecimalPlaces = 0
        Me.spnBackupInterval.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnBackupInterval.Location = New System.Drawing.Point(122, 176)
        Me.spnBackupInterval.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.spnBackupInterval.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnBackupInterval.Name = "spnBackupInterval"
        Me.spnBackupInterval.Size = New System.Drawing.Size(43, 21)
        Me.spnBackupInterval.TabIndex = 9
        Me.spnBackupInterval.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'spnMaxBackups
        '
        Me.spnMaxBackups.DecimalPlaces = 0
        Me.spnMaxBackups.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnMaxBackups.Location = New System.Drawing.Point(205, 204)
        Me.spnMaxBackups.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.spnMaxBackups.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnMaxBackups.Name = "spnMaxBackups"
        Me.spnMaxBackups.Size = New System.Drawing.Size(43, 21)
        Me.spnMaxBackups.TabIndex = 12
        Me.spnMaxBackups.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'nudLinesInTextbox
        '
        Me.nudLinesInTextbox.DecimalPlaces = 0
        Me.nudLinesInTextbox.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLinesInTextbox.Location = New System.Drawing.Point(266, 445)
        Me.nudLinesInTextbox.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudLinesInTextbox.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudLinesInTextbox.Name = "nudLinesInTextbox"
        Me.nudLinesInTextbox.Size = New System.Drawing.Size(43, 21)
        Me.nudLinesInTextbox.TabIndex = 23
        Me.nudLinesInTextbox.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'cboFont
        '
        Me.cboFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboFont.Location = New System.Drawing.Point(81, 41)
        Me.cboFont.Name = "cboFont"
        Me.cboFont.SelectedIndex = -1
        Me.cboFont.SelectedItem = Nothing
        Me.cboFont.SelectionLength = 0
        Me.cboFont.SelectionStart = 0
        Me.cboFont.Size = New System.Drawing.Size(303, 25)
        Me.cboFont.TabIndex = 2
        '
        'cboFontSize
        '
        Me.cboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboFontSize.Location = New System.Drawing.Point(81, 72)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.SelectedIndex = -1
        Me.cboFontSize.SelectedItem = Nothing
        Me.cboFontSize.SelectionLength = 0
        Me.cboFontSize.SelectionStart = 0
        Me.cboFontSize.Size = New System.Drawing.Size(56, 25)
        Me.cboFontSize.TabIndex = 4
        '
        'SsPreferencesSection1
        '
        Me.SsPreferencesSection1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.SsPreferencesSection1.Location = New System.Drawing.Point(12, 472)
        Me.SsPreferencesSection1.Name = "SsPreferencesSection1"
        Me.SsPreferencesSection1.Size = New System.Drawing.Size(384, 21)
        Me.SsPreferencesSection1.TabIndex = 24
        Me.SsPreferencesSection1.TabStop = False
        Me.SsPreferencesSection1.Text = "Color Theme"
        '
        'cboTheme
        '
        Me.cboTheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTheme.Location = New System.Drawing.Point(81, 499)
        Me.cboTheme.Name = "cboTheme"
        Me.cboTheme.SelectedIndex = -1
        Me.cboTheme.SelectedItem = Nothing
        Me.cboTheme.SelectionLength = 0
        Me.cboTheme.SelectionStart = 0
        Me.cboTheme.Size = New System.Drawing.Size(303, 25)
        Me.cboTheme.TabIndex = 26
        '
        'lblTheme
        '
        Me.lblTheme.AutoSize = True
        Me.lblTheme.Location = New System.Drawing.Point(15, 504)
        Me.lblTheme.Name = "lblTheme"
        Me.lblTheme.Size = New System.Drawing.Size(49, 15)
        Me.lblTheme.TabIndex = 25
        Me.lblTheme.Text = "Theme:"
        '
        'chkOverwriteReports
        '
        Me.chkOverwriteReports.AutoSize = True
        Me.chkOverwriteReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkOverwriteReports.Checked = False
        Me.chkOverwriteReports.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkOverwriteReports.Location = New System.Drawing.Point(18, 392)
        Me.chkOverwriteReports.Name = "chkOverwriteReports"
        Me.chkOverwriteReports.Size = New System.Drawing.Size(290, 16)
        Me.chkOverwriteReports.TabIndex = 20
        Me.chkOverwriteReports.Text = "Overwrite reports without asking for confirmation"
        '
        'frmPreferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 584)
        Me.Controls.Add(Me.chkOverwriteReports)
        Me.Controls.Add(Me.lblTheme)
        Me.Controls.Add(Me.cboTheme)
        Me.Controls.Add(Me.SsPreferencesSection1)
        Me.Controls.Add(Me.cboFontSize)
        Me.Controls.Add(Me.cboFont)
        Me.Controls.Add(Me.nudLinesInTextbox)
        Me.Controls.Add(Me.spnMaxBackups)
        Me.Controls.Add(Me.spnBackupInterval)
        Me.Controls.Add(Me.chkUseReportOptionsFont)
        Me.Controls.Add(Me.HelpButton1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkBackupWhenClosingDB)
        Me.Controls.Add(Me.chkMultilineCapturesTabs)
        Me.Controls.Add(Me.chkEnableListboxTooltips)
        Me.Controls.Add(Me.chkContentsOnBottom)
        Me.Controls.Add(Me.chkCompactOnClose)
        Me.Controls.Add(Me.chkShowToolbarText)
        Me.Controls.Add(Me.chkLoadLastIndex)
        Me.Controls.Add(Me.psOther)
        Me.Controls.Add(Me.psOptions_OnOff)
        Me.Controls.Add(Me.psProgramFont)
        Me.Controls.Add(Me.psBackups)
        Me.Controls.Add(Me.lblLinesInTextbox)
        Me.Controls.Add(Me.lblMaxBackups)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblFont)
        Me.Controls.Add(Me.chkBackupOnSchedule)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreferences"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMaxBackups As System.Windows.Forms.Label
    Friend WithEvents HelpButton1 As Filer_2012.HelpButton
    Friend WithEvents lblLinesInTextbox As System.Windows.Forms.Label
    Friend WithEvents psBackups As Filer_2012.SSPreferencesSection
    Friend WithEvents psProgramFont As Filer_2012.SSPreferencesSection
    Friend WithEvents psOptions_OnOff As Filer_2012.SSPreferencesSection
    Friend WithEvents psOther As Filer_2012.SSPreferencesSection
    Friend WithEvents chkLoadLastIndex As Filer_2012.SSCheckBox
    Friend WithEvents chkShowToolbarText As Filer_2012.SSCheckBox
    Friend WithEvents chkCompactOnClose As Filer_2012.SSCheckBox
    Friend WithEvents chkContentsOnBottom As Filer_2012.SSCheckBox
    Friend WithEvents chkEnableListboxTooltips As Filer_2012.SSCheckBox
    Friend WithEvents chkMultilineCapturesTabs As Filer_2012.SSCheckBox
    Friend WithEvents chkBackupWhenClosingDB As Filer_2012.SSCheckBox
    Friend WithEvents chkBackupOnSchedule As Filer_2012.SSCheckBox
    Friend WithEvents btnOK As Filer_2012.SSButton
    Friend WithEvents chkUseReportOptionsFont As Filer_2012.SSCheckBox
    Friend WithEvents spnBackupInterval As Filer_2012.SSNumericUpDown
    Friend WithEvents spnMaxBackups As Filer_2012.SSNumericUpDown
    Friend WithEvents nudLinesInTextbox As Filer_2012.SSNumericUpDown
    Friend WithEvents cboFont As Filer_2012.SSComboBox
    Friend WithEvents cboFontSize As Filer_2012.SSComboBox
    Friend WithEvents SsPreferencesSection1 As Filer_2012.SSPreferencesSection
    Friend WithEvents cboTheme As Filer_2012.SSComboBox
    Friend WithEvents lblTheme As System.Windows.Forms.Label
    Friend WithEvents chkOverwriteReports As Filer_2012.SSCheckBox
End Class
