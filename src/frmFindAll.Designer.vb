<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindAll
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
    Me.lstResults = New System.Windows.Forms.DataGridView
    Me.cTitle = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.cContents = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Converter = New System.Windows.Forms.RichTextBox
    Me.lblFindWhat = New System.Windows.Forms.Label
    Me.lblContents = New System.Windows.Forms.Label
    Me.txtFindWhat = New Filer_2012.SSTextBox
    Me.btnFindAll = New Filer_2012.SSButton
    Me.HelpButton1 = New Filer_2012.HelpButton
    Me.btnGoTo = New Filer_2012.SSButton
    Me.btnClose = New Filer_2012.SSButton
    Me.txtContents = New Filer_2012.SSRichTextBox
    CType(Me.lstResults, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lstResults
    '
    Me.lstResults.AllowUserToAddRows = False
    Me.lstResults.AllowUserToDeleteRows = False
    Me.lstResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lstResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.lstResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cTitle, Me.cContents, Me.cID})
    Me.lstResults.Location = New System.Drawing.Point(12, 61)
    Me.lstResults.Name = "lstResults"
    Me.lstResults.ReadOnly = True
    Me.lstResults.RowHeadersVisible = False
    Me.lstResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.lstResults.Size = New System.Drawing.Size(491, 289)
    Me.lstResults.TabIndex = 2
    '
    'cTitle
    '
    Me.cTitle.HeaderText = "Label"
    Me.cTitle.Name = "cTitle"
    Me.cTitle.ReadOnly = True
    Me.cTitle.Width = 250
    '
    'cContents
    '
    Me.cContents.HeaderText = "Contents"
    Me.cContents.Name = "cContents"
    Me.cContents.ReadOnly = True
    Me.cContents.Width = 285
    '
    'cID
    '
    Me.cID.HeaderText = "ID"
    Me.cID.Name = "cID"
    Me.cID.ReadOnly = True
    Me.cID.Visible = False
    '
    'Converter
    '
    Me.Converter.Location = New System.Drawing.Point(509, 388)
    Me.Converter.Name = "Converter"
    Me.Converter.Size = New System.Drawing.Size(110, 86)
    Me.Converter.TabIndex = 8
    Me.Converter.TabStop = False
    Me.Converter.Text = ""
    Me.Converter.Visible = False
    '
    'lblFindWhat
    '
    Me.lblFindWhat.AutoSize = True
    Me.lblFindWhat.Location = New System.Drawing.Point(12, 18)
    Me.lblFindWhat.Name = "lblFindWhat"
    Me.lblFindWhat.Size = New System.Drawing.Size(65, 15)
    Me.lblFindWhat.TabIndex = 0
    Me.lblFindWhat.Text = "Find What:"
    '
    'lblContents
    '
    Me.lblContents.AutoSize = True
    Me.lblContents.Location = New System.Drawing.Point(12, 371)
    Me.lblContents.Name = "lblContents"
    Me.lblContents.Size = New System.Drawing.Size(57, 15)
    Me.lblContents.TabIndex = 3
    Me.lblContents.Text = "Contents"
    '
    'txtFindWhat
    '
    Me.txtFindWhat.Location = New System.Drawing.Point(80, 15)
    Me.txtFindWhat.MaxLength = 32767
    Me.txtFindWhat.Multiline = False
    Me.txtFindWhat.Name = "txtFindWhat"
    Me.txtFindWhat.SelectionLength = 0
    Me.txtFindWhat.SelectionStart = 0
    Me.txtFindWhat.Size = New System.Drawing.Size(423, 22)
    Me.txtFindWhat.TabIndex = 1
    '
    'btnFindAll
    '
    Me.btnFindAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnFindAll.Enabled = False
    Me.btnFindAll.IsDefault = True
    Me.btnFindAll.Location = New System.Drawing.Point(529, 15)
    Me.btnFindAll.Margin = New System.Windows.Forms.Padding(1060, 279, 1060, 279)
    Me.btnFindAll.Name = "btnFindAll"
    Me.btnFindAll.Size = New System.Drawing.Size(90, 27)
    Me.btnFindAll.TabIndex = 5
    Me.btnFindAll.Text = "Find All"
    '
    'HelpButton1
    '
    Me.HelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
    Me.HelpButton1.Location = New System.Drawing.Point(614, -1)
    Me.HelpButton1.Margin = New System.Windows.Forms.Padding(31834, 4355, 31834, 4355)
    Me.HelpButton1.Name = "HelpButton1"
    Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
    Me.HelpButton1.TabIndex = 9
    '
    'btnGoTo
    '
    Me.btnGoTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnGoTo.Enabled = False
    Me.btnGoTo.IsDefault = False
    Me.btnGoTo.Location = New System.Drawing.Point(529, 51)
    Me.btnGoTo.Margin = New System.Windows.Forms.Padding(1414, 346, 1414, 346)
    Me.btnGoTo.Name = "btnGoTo"
    Me.btnGoTo.Size = New System.Drawing.Size(90, 27)
    Me.btnGoTo.TabIndex = 6
    Me.btnGoTo.Text = "Go To"
    '
    'btnClose
    '
    Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnClose.IsDefault = False
    Me.btnClose.Location = New System.Drawing.Point(529, 104)
    Me.btnClose.Margin = New System.Windows.Forms.Padding(1414, 346, 1414, 346)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(90, 27)
    Me.btnClose.TabIndex = 7
    Me.btnClose.Text = "Close"
    '
    'txtContents
    '
    Me.txtContents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtContents.Location = New System.Drawing.Point(12, 392)
    Me.txtContents.MaxLength = 2147483647
    Me.txtContents.Multiline = True
    Me.txtContents.Name = "txtContents"
    Me.txtContents.Read_Only = False
    Me.txtContents.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & _
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs18\par" & _
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    Me.txtContents.SelectedText = ""
    Me.txtContents.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtContents.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.txtContents.SelectionBullet = False
    Me.txtContents.SelectionCharOffset = 0
    Me.txtContents.SelectionColor = System.Drawing.Color.Black
    Me.txtContents.SelectionFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtContents.SelectionHangingIndent = 0
    Me.txtContents.SelectionIndent = 0
    Me.txtContents.SelectionLength = 0
    Me.txtContents.SelectionProtected = False
    Me.txtContents.SelectionRightIndent = 0
    Me.txtContents.SelectionStart = 0
    Me.txtContents.SelectionTabs = New Integer(-1) {}
    Me.txtContents.Size = New System.Drawing.Size(491, 82)
    Me.txtContents.TabIndex = 4
    '
    'frmFindAll
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(631, 486)
    Me.Controls.Add(Me.txtContents)
    Me.Controls.Add(Me.txtFindWhat)
    Me.Controls.Add(Me.btnFindAll)
    Me.Controls.Add(Me.lblContents)
    Me.Controls.Add(Me.lblFindWhat)
    Me.Controls.Add(Me.btnGoTo)
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.lstResults)
    Me.Controls.Add(Me.Converter)
    Me.Controls.Add(Me.HelpButton1)
    Me.Font = New System.Drawing.Font("Arial", 9.0!)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(400, 500)
    Me.Name = "frmFindAll"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Find All"
    CType(Me.lstResults, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lstResults As System.Windows.Forms.DataGridView
  Friend WithEvents cTitle As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents cContents As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents cID As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Converter As System.Windows.Forms.RichTextBox
  Friend WithEvents btnClose As Filer_2012.SSButton
  Friend WithEvents btnGoTo As Filer_2012.SSButton
  Friend WithEvents btnFindAll As Filer_2012.SSButton
  Friend WithEvents lblFindWhat As System.Windows.Forms.Label
  Friend WithEvents lblContents As System.Windows.Forms.Label
  Friend WithEvents HelpButton1 As Filer_2012.HelpButton
  Friend WithEvents txtFindWhat As Filer_2012.SSTextBox
  Friend WithEvents txtContents As Filer_2012.SSRichTextBox
End Class
