<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertLink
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
        Me.lblFind = New System.Windows.Forms.Label()
        Me.lblMatchingObjects = New System.Windows.Forms.Label()
        Me.lblLinkText = New System.Windows.Forms.Label()
        Me.lstLinks = New Filer_2012.SSListBox()
        Me.txtLinkText = New Filer_2012.SSTextBox()
        Me.txtFind = New Filer_2012.SSTextBox()
        Me.HelpButton1 = New Filer_2012.HelpButton()
        Me.btnOK = New Filer_2012.SSButton()
        Me.btnCancel = New Filer_2012.SSButton()
        Me.btnHiddenOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFind
        '
        Me.lblFind.AutoSize = True
        Me.lblFind.Location = New System.Drawing.Point(12, 9)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(180, 15)
        Me.lblFind.TabIndex = 0
        Me.lblFind.Text = "Type part of desired article label"
        '
        'lblMatchingObjects
        '
        Me.lblMatchingObjects.AutoSize = True
        Me.lblMatchingObjects.Location = New System.Drawing.Point(12, 62)
        Me.lblMatchingObjects.Name = "lblMatchingObjects"
        Me.lblMatchingObjects.Size = New System.Drawing.Size(99, 15)
        Me.lblMatchingObjects.TabIndex = 2
        Me.lblMatchingObjects.Text = "Matching objects"
        '
        'lblLinkText
        '
        Me.lblLinkText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLinkText.AutoSize = True
        Me.lblLinkText.Location = New System.Drawing.Point(12, 267)
        Me.lblLinkText.Name = "lblLinkText"
        Me.lblLinkText.Size = New System.Drawing.Size(54, 15)
        Me.lblLinkText.TabIndex = 4
        Me.lblLinkText.Text = "Link text:"
        '
        'lstLinks
        '
        Me.lstLinks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLinks.FormattingEnabled = True
        Me.lstLinks.IntegralHeight = False
        Me.lstLinks.Location = New System.Drawing.Point(15, 81)
        Me.lstLinks.Name = "lstLinks"
        Me.lstLinks.SelectedIndex = -1
        Me.lstLinks.Size = New System.Drawing.Size(478, 175)
        Me.lstLinks.TabIndex = 3
        Me.lstLinks.Text = "SsListBox1"
        '
        'txtLinkText
        '
        Me.txtLinkText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLinkText.Location = New System.Drawing.Point(72, 263)
        Me.txtLinkText.MaxLength = 32767
        Me.txtLinkText.Multiline = False
        Me.txtLinkText.Name = "txtLinkText"
        Me.txtLinkText.SelectionLength = 0
        Me.txtLinkText.SelectionStart = 0
        Me.txtLinkText.Size = New System.Drawing.Size(421, 22)
        Me.txtLinkText.TabIndex = 5
        '
        'txtFind
        '
        Me.txtFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFind.Location = New System.Drawing.Point(15, 28)
        Me.txtFind.MaxLength = 32767
        Me.txtFind.Multiline = False
        Me.txtFind.Name = "txtFind"
        Me.txtFind.SelectionLength = 0
        Me.txtFind.SelectionStart = 0
        Me.txtFind.Size = New System.Drawing.Size(478, 22)
        Me.txtFind.TabIndex = 1
        '
        'HelpButton1
        '
        Me.HelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.HelpButton1.Location = New System.Drawing.Point(484, 3)
        Me.HelpButton1.Name = "HelpButton1"
        Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
        Me.HelpButton1.TabIndex = 8
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnOK.Enabled = False
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(337, 294)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 27)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "&Insert"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnCancel.IsDefault = False
        Me.btnCancel.Location = New System.Drawing.Point(418, 294)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'btnHiddenOK
        '
        Me.btnHiddenOK.Location = New System.Drawing.Point(274, 159)
        Me.btnHiddenOK.Name = "btnHiddenOK"
        Me.btnHiddenOK.Size = New System.Drawing.Size(75, 27)
        Me.btnHiddenOK.TabIndex = 9
        Me.btnHiddenOK.Text = "&Insert"
        Me.btnHiddenOK.UseVisualStyleBackColor = True
        '
        'frmInsertLink
        '
        Me.AcceptButton = Me.btnHiddenOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(505, 333)
        Me.Controls.Add(Me.lstLinks)
        Me.Controls.Add(Me.txtLinkText)
        Me.Controls.Add(Me.txtFind)
        Me.Controls.Add(Me.HelpButton1)
        Me.Controls.Add(Me.lblLinkText)
        Me.Controls.Add(Me.lblMatchingObjects)
        Me.Controls.Add(Me.lblFind)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnHiddenOK)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInsertLink"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Insert Link"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents lblMatchingObjects As System.Windows.Forms.Label
    Friend WithEvents lblLinkText As System.Windows.Forms.Label
    Friend WithEvents HelpButton1 As Filer_2012.HelpButton
    Friend WithEvents btnCancel As Filer_2012.SSButton
    Friend WithEvents btnOK As Filer_2012.SSButton
    Friend WithEvents txtFind As Filer_2012.SSTextBox
    Friend WithEvents txtLinkText As Filer_2012.SSTextBox
    Friend WithEvents lstLinks As Filer_2012.SSListBox
    Friend WithEvents btnHiddenOK As System.Windows.Forms.Button
End Class
