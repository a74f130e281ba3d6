<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReplace
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not mFindReplace Is Nothing Then
                    mFindReplace.Dispose()
                End If
                If components IsNot Nothing Then components.Dispose()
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblLabel = New System.Windows.Forms.Label()
        Me.lblContents = New System.Windows.Forms.Label()
        Me.chkMaintainCase = New Filer_2012.SSCheckBox()
        Me.lblLabelRTF = New Filer_2012.SSRichTextBox()
        Me.lblContentsRTF = New Filer_2012.SSRichTextBox()
        Me.SsGroupBox4 = New Filer_2012.SSGroupBox()
        Me.cboField = New Filer_2012.SSComboBox()
        Me.cboTemplate = New Filer_2012.SSComboBox()
        Me.SsGroupBox3 = New Filer_2012.SSGroupBox()
        Me.optCurrentOnly = New Filer_2012.SSRadioButton()
        Me.optCurrentAndChildren = New Filer_2012.SSRadioButton()
        Me.OptAll = New Filer_2012.SSRadioButton()
        Me.btnClose = New Filer_2012.SSButton()
        Me.btnReplaceAll = New Filer_2012.SSButton()
        Me.SsGroupBox1 = New Filer_2012.SSGroupBox()
        Me.chkMatchWord = New Filer_2012.SSCheckBox()
        Me.chkMatchCase = New Filer_2012.SSCheckBox()
        Me.btnReplace = New Filer_2012.SSButton()
        Me.btnFind = New Filer_2012.SSButton()
        Me.txtReplaceWith = New Filer_2012.SSTextBox()
        Me.txtFindWhat = New Filer_2012.SSTextBox()
        Me.HelpButton1 = New Filer_2012.HelpButton()
        Me.SsGroupBox2 = New Filer_2012.SSGroupBox()
        Me.optLabelsAndContents = New Filer_2012.SSRadioButton()
        Me.optLabels = New Filer_2012.SSRadioButton()
        Me.optContents = New Filer_2012.SSRadioButton()
        Me.SsGroupBox4.SuspendLayout()
        Me.SsGroupBox3.SuspendLayout()
        Me.SsGroupBox1.SuspendLayout()
        Me.SsGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Find:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 15)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Replace:"
        '
        'lblLabel
        '
        Me.lblLabel.AutoSize = True
        Me.lblLabel.Location = New System.Drawing.Point(13, 324)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(41, 15)
        Me.lblLabel.TabIndex = 9
        Me.lblLabel.Text = "Label:"
        '
        'lblContents
        '
        Me.lblContents.AutoSize = True
        Me.lblContents.Location = New System.Drawing.Point(13, 351)
        Me.lblContents.Name = "lblContents"
        Me.lblContents.Size = New System.Drawing.Size(60, 15)
        Me.lblContents.TabIndex = 11
        Me.lblContents.Text = "Contents:"
        '
        'chkMaintainCase
        '
        Me.chkMaintainCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkMaintainCase.Checked = False
        Me.chkMaintainCase.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkMaintainCase.Location = New System.Drawing.Point(76, 293)
        Me.chkMaintainCase.Name = "chkMaintainCase"
        Me.chkMaintainCase.Size = New System.Drawing.Size(117, 16)
        Me.chkMaintainCase.TabIndex = 8
        Me.chkMaintainCase.TabStop = False
        Me.chkMaintainCase.Text = "Maintain &Case"
        '
        'lblLabelRTF
        '
        Me.lblLabelRTF.Enabled = False
        Me.lblLabelRTF.Location = New System.Drawing.Point(76, 324)
        Me.lblLabelRTF.MaxLength = 2147483647
        Me.lblLabelRTF.Multiline = True
        Me.lblLabelRTF.Name = "lblLabelRTF"
        Me.lblLabelRTF.Read_Only = False
        Me.lblLabelRTF.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{\colortbl ;\red12\green66\blue126;}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\cf1\fs18\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblLabelRTF.SelectedRtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033\uc1 }" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblLabelRTF.SelectedText = ""
        Me.lblLabelRTF.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.lblLabelRTF.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblLabelRTF.SelectionBullet = False
        Me.lblLabelRTF.SelectionCharOffset = 0
        Me.lblLabelRTF.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.lblLabelRTF.SelectionFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelRTF.SelectionHangingIndent = 0
        Me.lblLabelRTF.SelectionIndent = 0
        Me.lblLabelRTF.SelectionLength = 0
        Me.lblLabelRTF.SelectionProtected = False
        Me.lblLabelRTF.SelectionRightIndent = 0
        Me.lblLabelRTF.SelectionStart = 0
        Me.lblLabelRTF.SelectionTabs = New Integer(-1) {}
        Me.lblLabelRTF.Size = New System.Drawing.Size(427, 24)
        Me.lblLabelRTF.TabIndex = 10
        '
        'lblContentsRTF
        '
        Me.lblContentsRTF.Enabled = False
        Me.lblContentsRTF.Location = New System.Drawing.Point(76, 354)
        Me.lblContentsRTF.MaxLength = 2147483647
        Me.lblContentsRTF.Multiline = True
        Me.lblContentsRTF.Name = "lblContentsRTF"
        Me.lblContentsRTF.Read_Only = False
        Me.lblContentsRTF.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{\colortbl ;\red12\green66\blue126;}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\cf1\fs18\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblContentsRTF.SelectedRtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033\uc1 }" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblContentsRTF.SelectedText = ""
        Me.lblContentsRTF.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.lblContentsRTF.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblContentsRTF.SelectionBullet = False
        Me.lblContentsRTF.SelectionCharOffset = 0
        Me.lblContentsRTF.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.lblContentsRTF.SelectionFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContentsRTF.SelectionHangingIndent = 0
        Me.lblContentsRTF.SelectionIndent = 0
        Me.lblContentsRTF.SelectionLength = 0
        Me.lblContentsRTF.SelectionProtected = False
        Me.lblContentsRTF.SelectionRightIndent = 0
        Me.lblContentsRTF.SelectionStart = 0
        Me.lblContentsRTF.SelectionTabs = New Integer(-1) {}
        Me.lblContentsRTF.Size = New System.Drawing.Size(426, 121)
        Me.lblContentsRTF.TabIndex = 12
        '
        'SsGroupBox4
        '
        Me.SsGroupBox4.Controls.Add(Me.cboField)
        Me.SsGroupBox4.Controls.Add(Me.cboTemplate)
        Me.SsGroupBox4.ForwardFocus = True
        Me.SsGroupBox4.Location = New System.Drawing.Point(255, 154)
        Me.SsGroupBox4.Name = "SsGroupBox4"
        Me.SsGroupBox4.Size = New System.Drawing.Size(247, 97)
        Me.SsGroupBox4.TabIndex = 5
        Me.SsGroupBox4.TabStop = False
        Me.SsGroupBox4.Text = "Confine Scope To Template"
        '
        'cboField
        '
        Me.cboField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboField.Enabled = False
        Me.cboField.Location = New System.Drawing.Point(9, 57)
        Me.cboField.Name = "cboField"
        Me.cboField.SelectedIndex = -1
        Me.cboField.SelectedItem = Nothing
        Me.cboField.SelectionLength = 0
        Me.cboField.SelectionStart = 0
        Me.cboField.Size = New System.Drawing.Size(227, 25)
        Me.cboField.TabIndex = 1
        '
        'cboTemplate
        '
        Me.cboTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplate.Location = New System.Drawing.Point(9, 26)
        Me.cboTemplate.Name = "cboTemplate"
        Me.cboTemplate.SelectedIndex = -1
        Me.cboTemplate.SelectedItem = Nothing
        Me.cboTemplate.SelectionLength = 0
        Me.cboTemplate.SelectionStart = 0
        Me.cboTemplate.Size = New System.Drawing.Size(227, 25)
        Me.cboTemplate.TabIndex = 0
        Me.cboTemplate.TabStop = False
        '
        'SsGroupBox3
        '
        Me.SsGroupBox3.Controls.Add(Me.optCurrentOnly)
        Me.SsGroupBox3.Controls.Add(Me.optCurrentAndChildren)
        Me.SsGroupBox3.Controls.Add(Me.OptAll)
        Me.SsGroupBox3.ForwardFocus = True
        Me.SsGroupBox3.Location = New System.Drawing.Point(255, 62)
        Me.SsGroupBox3.Name = "SsGroupBox3"
        Me.SsGroupBox3.Size = New System.Drawing.Size(247, 78)
        Me.SsGroupBox3.TabIndex = 4
        Me.SsGroupBox3.TabStop = False
        Me.SsGroupBox3.Text = "Scope"
        '
        'optCurrentOnly
        '
        Me.optCurrentOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optCurrentOnly.Checked = False
        Me.optCurrentOnly.Location = New System.Drawing.Point(18, 25)
        Me.optCurrentOnly.Name = "optCurrentOnly"
        Me.optCurrentOnly.Size = New System.Drawing.Size(107, 17)
        Me.optCurrentOnly.TabIndex = 0
        Me.optCurrentOnly.TabStop = False
        Me.optCurrentOnly.Text = "Selected Only"
        '
        'optCurrentAndChildren
        '
        Me.optCurrentAndChildren.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optCurrentAndChildren.Checked = True
        Me.optCurrentAndChildren.Location = New System.Drawing.Point(18, 49)
        Me.optCurrentAndChildren.Name = "optCurrentAndChildren"
        Me.optCurrentAndChildren.Size = New System.Drawing.Size(152, 17)
        Me.optCurrentAndChildren.TabIndex = 1
        Me.optCurrentAndChildren.TabStop = False
        Me.optCurrentAndChildren.Text = "Selected with Children"
        '
        'OptAll
        '
        Me.OptAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.OptAll.Checked = False
        Me.OptAll.Location = New System.Drawing.Point(182, 25)
        Me.OptAll.Name = "OptAll"
        Me.OptAll.Size = New System.Drawing.Size(54, 17)
        Me.OptAll.TabIndex = 2
        Me.OptAll.TabStop = False
        Me.OptAll.Text = "A&ll"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnClose.IsDefault = False
        Me.btnClose.Location = New System.Drawing.Point(515, 448)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 27)
        Me.btnClose.TabIndex = 16
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        '
        'btnReplaceAll
        '
        Me.btnReplaceAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReplaceAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnReplaceAll.Enabled = False
        Me.btnReplaceAll.IsDefault = False
        Me.btnReplaceAll.Location = New System.Drawing.Point(515, 95)
        Me.btnReplaceAll.Name = "btnReplaceAll"
        Me.btnReplaceAll.Size = New System.Drawing.Size(96, 27)
        Me.btnReplaceAll.TabIndex = 15
        Me.btnReplaceAll.TabStop = False
        Me.btnReplaceAll.Text = "Replace &All"
        '
        'SsGroupBox1
        '
        Me.SsGroupBox1.Controls.Add(Me.chkMatchWord)
        Me.SsGroupBox1.Controls.Add(Me.chkMatchCase)
        Me.SsGroupBox1.ForwardFocus = True
        Me.SsGroupBox1.Location = New System.Drawing.Point(76, 62)
        Me.SsGroupBox1.Name = "SsGroupBox1"
        Me.SsGroupBox1.Size = New System.Drawing.Size(168, 77)
        Me.SsGroupBox1.TabIndex = 2
        Me.SsGroupBox1.TabStop = False
        Me.SsGroupBox1.Text = "Options"
        '
        'chkMatchWord
        '
        Me.chkMatchWord.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkMatchWord.Checked = False
        Me.chkMatchWord.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkMatchWord.Location = New System.Drawing.Point(9, 48)
        Me.chkMatchWord.Name = "chkMatchWord"
        Me.chkMatchWord.Size = New System.Drawing.Size(104, 16)
        Me.chkMatchWord.TabIndex = 1
        Me.chkMatchWord.TabStop = False
        Me.chkMatchWord.Text = "&Whole word"
        '
        'chkMatchCase
        '
        Me.chkMatchCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkMatchCase.Checked = False
        Me.chkMatchCase.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkMatchCase.Location = New System.Drawing.Point(9, 26)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(104, 16)
        Me.chkMatchCase.TabIndex = 0
        Me.chkMatchCase.TabStop = False
        Me.chkMatchCase.Text = "&Match Case"
        '
        'btnReplace
        '
        Me.btnReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReplace.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnReplace.Enabled = False
        Me.btnReplace.IsDefault = False
        Me.btnReplace.Location = New System.Drawing.Point(515, 62)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(96, 27)
        Me.btnReplace.TabIndex = 14
        Me.btnReplace.TabStop = False
        Me.btnReplace.Text = "&Replace"
        '
        'btnFind
        '
        Me.btnFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnFind.Enabled = False
        Me.btnFind.IsDefault = True
        Me.btnFind.Location = New System.Drawing.Point(515, 29)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(96, 27)
        Me.btnFind.TabIndex = 13
        Me.btnFind.TabStop = False
        Me.btnFind.Text = "Find Next"
        '
        'txtReplaceWith
        '
        Me.txtReplaceWith.Location = New System.Drawing.Point(76, 262)
        Me.txtReplaceWith.MaxLength = 32767
        Me.txtReplaceWith.Multiline = False
        Me.txtReplaceWith.Name = "txtReplaceWith"
        Me.txtReplaceWith.SelectionLength = 0
        Me.txtReplaceWith.SelectionStart = 0
        Me.txtReplaceWith.Size = New System.Drawing.Size(427, 22)
        Me.txtReplaceWith.TabIndex = 7
        '
        'txtFindWhat
        '
        Me.txtFindWhat.Location = New System.Drawing.Point(76, 29)
        Me.txtFindWhat.MaxLength = 32767
        Me.txtFindWhat.Multiline = False
        Me.txtFindWhat.Name = "txtFindWhat"
        Me.txtFindWhat.SelectionLength = 0
        Me.txtFindWhat.SelectionStart = 0
        Me.txtFindWhat.Size = New System.Drawing.Size(426, 22)
        Me.txtFindWhat.TabIndex = 1
        '
        'HelpButton1
        '
        Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.HelpButton1.Location = New System.Drawing.Point(605, 0)
        Me.HelpButton1.Margin = New System.Windows.Forms.Padding(3, 201621, 3, 201621)
        Me.HelpButton1.Name = "HelpButton1"
        Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
        Me.HelpButton1.TabIndex = 17
        Me.HelpButton1.TabStop = False
        '
        'SsGroupBox2
        '
        Me.SsGroupBox2.Controls.Add(Me.optLabelsAndContents)
        Me.SsGroupBox2.Controls.Add(Me.optLabels)
        Me.SsGroupBox2.Controls.Add(Me.optContents)
        Me.SsGroupBox2.ForwardFocus = True
        Me.SsGroupBox2.Location = New System.Drawing.Point(76, 151)
        Me.SsGroupBox2.Name = "SsGroupBox2"
        Me.SsGroupBox2.Size = New System.Drawing.Size(168, 100)
        Me.SsGroupBox2.TabIndex = 3
        Me.SsGroupBox2.TabStop = False
        Me.SsGroupBox2.Text = "Where"
        '
        'optLabelsAndContents
        '
        Me.optLabelsAndContents.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optLabelsAndContents.Checked = True
        Me.optLabelsAndContents.Location = New System.Drawing.Point(9, 23)
        Me.optLabelsAndContents.Name = "optLabelsAndContents"
        Me.optLabelsAndContents.Size = New System.Drawing.Size(143, 17)
        Me.optLabelsAndContents.TabIndex = 0
        Me.optLabelsAndContents.TabStop = False
        Me.optLabelsAndContents.Text = "Labels and Contents"
        '
        'optLabels
        '
        Me.optLabels.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optLabels.Checked = False
        Me.optLabels.Location = New System.Drawing.Point(9, 46)
        Me.optLabels.Name = "optLabels"
        Me.optLabels.Size = New System.Drawing.Size(68, 17)
        Me.optLabels.TabIndex = 1
        Me.optLabels.TabStop = False
        Me.optLabels.Text = "Labels"
        '
        'optContents
        '
        Me.optContents.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optContents.Checked = False
        Me.optContents.Location = New System.Drawing.Point(9, 69)
        Me.optContents.Name = "optContents"
        Me.optContents.Size = New System.Drawing.Size(80, 17)
        Me.optContents.TabIndex = 2
        Me.optContents.TabStop = False
        Me.optContents.Text = "Contents"
        '
        'frmReplace
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(623, 487)
        Me.Controls.Add(Me.chkMaintainCase)
        Me.Controls.Add(Me.lblLabelRTF)
        Me.Controls.Add(Me.lblContentsRTF)
        Me.Controls.Add(Me.SsGroupBox4)
        Me.Controls.Add(Me.SsGroupBox3)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnReplaceAll)
        Me.Controls.Add(Me.SsGroupBox1)
        Me.Controls.Add(Me.btnReplace)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.txtReplaceWith)
        Me.Controls.Add(Me.txtFindWhat)
        Me.Controls.Add(Me.HelpButton1)
        Me.Controls.Add(Me.lblContents)
        Me.Controls.Add(Me.lblLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SsGroupBox2)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReplace"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Find and Replace"
        Me.SsGroupBox4.ResumeLayout(False)
        Me.SsGroupBox3.ResumeLayout(False)
        Me.SsGroupBox1.ResumeLayout(False)
        Me.SsGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLabel As System.Windows.Forms.Label
    Friend WithEvents lblContents As System.Windows.Forms.Label
    Friend WithEvents HelpButton1 As Filer_2012.HelpButton
    Friend WithEvents txtFindWhat As Filer_2012.SSTextBox
    Friend WithEvents txtReplaceWith As Filer_2012.SSTextBox
    Friend WithEvents btnFind As Filer_2012.SSButton
    Friend WithEvents btnReplace As Filer_2012.SSButton
    Friend WithEvents btnReplaceAll As Filer_2012.SSButton
    Friend WithEvents btnClose As Filer_2012.SSButton
    Friend WithEvents SsGroupBox1 As Filer_2012.SSGroupBox
    Friend WithEvents SsGroupBox3 As Filer_2012.SSGroupBox
    Friend WithEvents SsGroupBox4 As Filer_2012.SSGroupBox
    Friend WithEvents SsGroupBox2 As Filer_2012.SSGroupBox
    Friend WithEvents lblContentsRTF As Filer_2012.SSRichTextBox
    Friend WithEvents lblLabelRTF As Filer_2012.SSRichTextBox
    Friend WithEvents chkMatchCase As Filer_2012.SSCheckBox
    Friend WithEvents chkMatchWord As Filer_2012.SSCheckBox
    Friend WithEvents chkMaintainCase As Filer_2012.SSCheckBox
    Friend WithEvents cboTemplate As Filer_2012.SSComboBox
    Friend WithEvents cboField As Filer_2012.SSComboBox
    Friend WithEvents optLabelsAndContents As Filer_2012.SSRadioButton
    Friend WithEvents optLabels As Filer_2012.SSRadioButton
    Friend WithEvents optContents As Filer_2012.SSRadioButton
    Friend WithEvents OptAll As Filer_2012.SSRadioButton
    Friend WithEvents optCurrentAndChildren As Filer_2012.SSRadioButton
    Friend WithEvents optCurrentOnly As Filer_2012.SSRadioButton
End Class
