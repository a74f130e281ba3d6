<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportWizard))
        Me.pnlStep1 = New System.Windows.Forms.Panel
        Me.grpScope = New Filer_2012.SSGroupBox
        Me.optAll = New Filer_2012.SSRadioButton
        Me.optSelectionWithChildren = New Filer_2012.SSRadioButton
        Me.optSelectionOnly = New Filer_2012.SSRadioButton
        Me.txtTitle = New Filer_2012.SSTextBox
        Me.btnReportConfiguration = New Filer_2012.SSButton
        Me.chkIncludeContents = New Filer_2012.SSCheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblChoose = New System.Windows.Forms.Label
        Me.pnlStep2 = New System.Windows.Forms.Panel
        Me.cboOpenWith = New Filer_2012.SSComboBox
        Me.InfoPane1 = New Filer_2012.InfoPane
        Me.lblOpenWith = New System.Windows.Forms.Label
        Me.picPanel = New System.Windows.Forms.PictureBox
        Me.lblReadyToPrint = New System.Windows.Forms.Label
        Me.btnClose = New Filer_2012.SSButton
        Me.btnBack = New Filer_2012.SSButton
        Me.btnNext = New Filer_2012.SSButton
        Me.HelpButton1 = New Filer_2012.HelpButton
        Me.pnlStep1.SuspendLayout()
        Me.grpScope.SuspendLayout()
        Me.pnlStep2.SuspendLayout()
        CType(Me.picPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlStep1
        '
        Me.pnlStep1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStep1.Controls.Add(Me.grpScope)
        Me.pnlStep1.Controls.Add(Me.txtTitle)
        Me.pnlStep1.Controls.Add(Me.btnReportConfiguration)
        Me.pnlStep1.Controls.Add(Me.chkIncludeContents)
        Me.pnlStep1.Controls.Add(Me.Label1)
        Me.pnlStep1.Controls.Add(Me.lblChoose)
        Me.pnlStep1.Location = New System.Drawing.Point(12, 26)
        Me.pnlStep1.Name = "pnlStep1"
        Me.pnlStep1.Size = New System.Drawing.Size(416, 267)
        Me.pnlStep1.TabIndex = 0
        '
        'grpScope
        '
        Me.grpScope.Controls.Add(Me.optAll)
        Me.grpScope.Controls.Add(Me.optSelectionWithChildren)
        Me.grpScope.Controls.Add(Me.optSelectionOnly)
        Me.grpScope.ForwardFocus = True
        Me.grpScope.Location = New System.Drawing.Point(22, 40)
        Me.grpScope.Name = "grpScope"
        Me.grpScope.Size = New System.Drawing.Size(217, 91)
        Me.grpScope.TabIndex = 2
        Me.grpScope.Text = "Scope (articles to include)"
        '
        'optAll
        '
        Me.optAll.Checked = False
        Me.optAll.Location = New System.Drawing.Point(13, 18)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(46, 17)
        Me.optAll.TabIndex = 0
        Me.optAll.Text = "All"
        '
        'optSelectionWithChildren
        '
        Me.optSelectionWithChildren.Checked = False
        Me.optSelectionWithChildren.Location = New System.Drawing.Point(13, 41)
        Me.optSelectionWithChildren.Name = "optSelectionWithChildren"
        Me.optSelectionWithChildren.Size = New System.Drawing.Size(203, 17)
        Me.optSelectionWithChildren.TabIndex = 1
        Me.optSelectionWithChildren.Text = "Current Selection (with children)"
        '
        'optSelectionOnly
        '
        Me.optSelectionOnly.Checked = False
        Me.optSelectionOnly.Location = New System.Drawing.Point(13, 64)
        Me.optSelectionOnly.Name = "optSelectionOnly"
        Me.optSelectionOnly.Size = New System.Drawing.Size(125, 17)
        Me.optSelectionOnly.TabIndex = 2
        Me.optSelectionOnly.Text = "Current Selection"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(98, 218)
        Me.txtTitle.MaxLength = 32767
        Me.txtTitle.Multiline = False
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.SelectionLength = 0
        Me.txtTitle.SelectionStart = 0
        Me.txtTitle.Size = New System.Drawing.Size(297, 22)
        Me.txtTitle.TabIndex = 1
        Me.txtTitle.Text = "NoteFiler Report"
        '
        'btnReportConfiguration
        '
        Me.btnReportConfiguration.IsDefault = False
        Me.btnReportConfiguration.Location = New System.Drawing.Point(256, 46)
        Me.btnReportConfiguration.Name = "btnReportConfiguration"
        Me.btnReportConfiguration.Size = New System.Drawing.Size(139, 29)
        Me.btnReportConfiguration.TabIndex = 4
        Me.btnReportConfiguration.Text = "Report Options"
        '
        'chkIncludeContents
        '
        Me.chkIncludeContents.Checked = True
        Me.chkIncludeContents.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeContents.Location = New System.Drawing.Point(35, 160)
        Me.chkIncludeContents.Name = "chkIncludeContents"
        Me.chkIncludeContents.Size = New System.Drawing.Size(123, 16)
        Me.chkIncludeContents.TabIndex = 3
        Me.chkIncludeContents.Text = "Include Contents"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 222)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Report Title:"
        '
        'lblChoose
        '
        Me.lblChoose.AutoSize = True
        Me.lblChoose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChoose.Location = New System.Drawing.Point(19, 15)
        Me.lblChoose.Name = "lblChoose"
        Me.lblChoose.Size = New System.Drawing.Size(166, 15)
        Me.lblChoose.TabIndex = 0
        Me.lblChoose.Text = "What do you want included?"
        '
        'pnlStep2
        '
        Me.pnlStep2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStep2.Controls.Add(Me.cboOpenWith)
        Me.pnlStep2.Controls.Add(Me.InfoPane1)
        Me.pnlStep2.Controls.Add(Me.lblOpenWith)
        Me.pnlStep2.Controls.Add(Me.picPanel)
        Me.pnlStep2.Controls.Add(Me.lblReadyToPrint)
        Me.pnlStep2.Location = New System.Drawing.Point(12, 26)
        Me.pnlStep2.Name = "pnlStep2"
        Me.pnlStep2.Size = New System.Drawing.Size(416, 267)
        Me.pnlStep2.TabIndex = 4
        '
        'cboOpenWith
        '
        Me.cboOpenWith.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOpenWith.Location = New System.Drawing.Point(103, 195)
        Me.cboOpenWith.Name = "cboOpenWith"
        Me.cboOpenWith.SelectedIndex = -1
        Me.cboOpenWith.SelectedItem = Nothing
        Me.cboOpenWith.SelectionLength = 0
        Me.cboOpenWith.SelectionStart = 0
        Me.cboOpenWith.Size = New System.Drawing.Size(279, 25)
        Me.cboOpenWith.TabIndex = 1
        '
        'InfoPane1
        '
        Me.InfoPane1.FaceColor = System.Drawing.SystemColors.Info
        Me.InfoPane1.InfoText = resources.GetString("InfoPane1.InfoText")
        Me.InfoPane1.Location = New System.Drawing.Point(22, 40)
        Me.InfoPane1.Name = "InfoPane1"
        Me.InfoPane1.Size = New System.Drawing.Size(373, 119)
        Me.InfoPane1.TabIndex = 3
        '
        'lblOpenWith
        '
        Me.lblOpenWith.AutoSize = True
        Me.lblOpenWith.Location = New System.Drawing.Point(32, 200)
        Me.lblOpenWith.Name = "lblOpenWith"
        Me.lblOpenWith.Size = New System.Drawing.Size(65, 15)
        Me.lblOpenWith.TabIndex = 0
        Me.lblOpenWith.Text = "Open with:"
        '
        'picPanel
        '
        Me.picPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPanel.Location = New System.Drawing.Point(22, 182)
        Me.picPanel.Name = "picPanel"
        Me.picPanel.Size = New System.Drawing.Size(373, 54)
        Me.picPanel.TabIndex = 4
        Me.picPanel.TabStop = False
        '
        'lblReadyToPrint
        '
        Me.lblReadyToPrint.AutoSize = True
        Me.lblReadyToPrint.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReadyToPrint.Location = New System.Drawing.Point(19, 22)
        Me.lblReadyToPrint.Name = "lblReadyToPrint"
        Me.lblReadyToPrint.Size = New System.Drawing.Size(180, 15)
        Me.lblReadyToPrint.TabIndex = 0
        Me.lblReadyToPrint.Text = "Ready to Generate Your Report"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.IsDefault = False
        Me.btnClose.Location = New System.Drawing.Point(356, 311)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Enabled = False
        Me.btnBack.IsDefault = False
        Me.btnBack.Location = New System.Drawing.Point(188, 311)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(75, 23)
        Me.btnBack.TabIndex = 1
        Me.btnBack.Text = "< Back"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.IsDefault = False
        Me.btnNext.Location = New System.Drawing.Point(269, 311)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = "Next >"
        '
        'HelpButton1
        '
        Me.HelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.HelpButton1.Location = New System.Drawing.Point(429, 2)
        Me.HelpButton1.Name = "HelpButton1"
        Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
        Me.HelpButton1.TabIndex = 4
        '
        'frmReportWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 346)
        Me.Controls.Add(Me.pnlStep1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.HelpButton1)
        Me.Controls.Add(Me.pnlStep2)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Wizard"
        Me.pnlStep1.ResumeLayout(False)
        Me.pnlStep1.PerformLayout()
        Me.grpScope.ResumeLayout(False)
        Me.pnlStep2.ResumeLayout(False)
        Me.pnlStep2.PerformLayout()
        CType(Me.picPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlStep1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblChoose As System.Windows.Forms.Label
    Friend WithEvents pnlStep2 As System.Windows.Forms.Panel
    Friend WithEvents lblReadyToPrint As System.Windows.Forms.Label
    Friend WithEvents picPanel As System.Windows.Forms.PictureBox
    Friend WithEvents lblOpenWith As System.Windows.Forms.Label
    Friend WithEvents InfoPane1 As Filer_2012.InfoPane
    Friend WithEvents HelpButton1 As Filer_2012.HelpButton
    Friend WithEvents btnNext As Filer_2012.SSButton
    Friend WithEvents btnBack As Filer_2012.SSButton
    Friend WithEvents btnClose As Filer_2012.SSButton
    Friend WithEvents btnReportConfiguration As Filer_2012.SSButton
    Friend WithEvents chkIncludeContents As Filer_2012.SSCheckBox
    Friend WithEvents txtTitle As Filer_2012.SSTextBox
    Friend WithEvents grpScope As Filer_2012.SSGroupBox
    Friend WithEvents cboOpenWith As Filer_2012.SSComboBox
    Friend WithEvents optAll As Filer_2012.SSRadioButton
    Friend WithEvents optSelectionWithChildren As Filer_2012.SSRadioButton
    Friend WithEvents optSelectionOnly As Filer_2012.SSRadioButton
End Class
