<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContentsToolbar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContentsToolbar))
        Me.pnlToolbar = New System.Windows.Forms.Panel()
        Me.tbToolbar = New System.Windows.Forms.ToolStrip()
        Me.miFont = New System.Windows.Forms.ToolStripComboBox()
        Me.miFontSize = New System.Windows.Forms.ToolStripComboBox()
        Me.miFontLarger = New System.Windows.Forms.ToolStripButton()
        Me.miFontSmaller = New System.Windows.Forms.ToolStripButton()
        Me.miFontColor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miBold = New System.Windows.Forms.ToolStripButton()
        Me.miItalic = New System.Windows.Forms.ToolStripButton()
        Me.miUnderline = New System.Windows.Forms.ToolStripButton()
        Me.miStrikeOut = New System.Windows.Forms.ToolStripButton()
        Me.miSuperscript = New System.Windows.Forms.ToolStripButton()
        Me.miSubscript = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miLeftJustify = New System.Windows.Forms.ToolStripButton()
        Me.miCenter = New System.Windows.Forms.ToolStripButton()
        Me.miRightJustify = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miBullet = New System.Windows.Forms.ToolStripButton()
        Me.miParagraph = New System.Windows.Forms.ToolStripButton()
        Me.miIncreaseIndent = New System.Windows.Forms.ToolStripButton()
        Me.miDecreaseIndent = New System.Windows.Forms.ToolStripButton()
        Me.pnlToolbar.SuspendLayout()
        Me.tbToolbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlToolbar
        '
        Me.pnlToolbar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlToolbar.Controls.Add(Me.tbToolbar)
        Me.pnlToolbar.Location = New System.Drawing.Point(61, 12)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(585, 25)
        Me.pnlToolbar.TabIndex = 13
        '
        'tbToolbar
        '
        Me.tbToolbar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tbToolbar.AutoSize = False
        Me.tbToolbar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tbToolbar.Dock = System.Windows.Forms.DockStyle.None
        Me.tbToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFont, Me.miFontSize, Me.miFontLarger, Me.miFontSmaller, Me.miFontColor, Me.ToolStripSeparator1, Me.miBold, Me.miItalic, Me.miUnderline, Me.miStrikeOut, Me.miSuperscript, Me.miSubscript, Me.ToolStripSeparator2, Me.miLeftJustify, Me.miCenter, Me.miRightJustify, Me.ToolStripSeparator3, Me.miBullet, Me.miDecreaseIndent, Me.miIncreaseIndent, Me.miParagraph})
        Me.tbToolbar.Location = New System.Drawing.Point(0, 0)
        Me.tbToolbar.Name = "tbToolbar"
        Me.tbToolbar.Padding = New System.Windows.Forms.Padding(0)
        Me.tbToolbar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tbToolbar.Size = New System.Drawing.Size(563, 27)
        Me.tbToolbar.TabIndex = 12
        Me.tbToolbar.Text = "ToolStrip1"
        '
        'miFont
        '
        Me.miFont.DropDownWidth = 200
        Me.miFont.Name = "miFont"
        Me.miFont.Size = New System.Drawing.Size(125, 27)
        Me.miFont.ToolTipText = "Font"
        '
        'miFontSize
        '
        Me.miFontSize.AutoSize = False
        Me.miFontSize.DropDownWidth = 40
        Me.miFontSize.Name = "miFontSize"
        Me.miFontSize.Size = New System.Drawing.Size(50, 23)
        Me.miFontSize.ToolTipText = "Font Size"
        '
        'miFontLarger
        '
        Me.miFontLarger.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miFontLarger.Image = CType(resources.GetObject("miFontLarger.Image"), System.Drawing.Image)
        Me.miFontLarger.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFontLarger.Name = "miFontLarger"
        Me.miFontLarger.Size = New System.Drawing.Size(23, 24)
        Me.miFontLarger.Text = "Font Larger"
        Me.miFontLarger.ToolTipText = "Make Font Larger"
        '
        'miFontSmaller
        '
        Me.miFontSmaller.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miFontSmaller.Image = CType(resources.GetObject("miFontSmaller.Image"), System.Drawing.Image)
        Me.miFontSmaller.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFontSmaller.Name = "miFontSmaller"
        Me.miFontSmaller.Size = New System.Drawing.Size(23, 24)
        Me.miFontSmaller.Text = "Font Smaller"
        Me.miFontSmaller.ToolTipText = "Make Font Smaller"
        '
        'miFontColor
        '
        Me.miFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miFontColor.Image = CType(resources.GetObject("miFontColor.Image"), System.Drawing.Image)
        Me.miFontColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFontColor.Name = "miFontColor"
        Me.miFontColor.Size = New System.Drawing.Size(23, 24)
        Me.miFontColor.Text = "Font Color"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'miBold
        '
        Me.miBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miBold.Image = CType(resources.GetObject("miBold.Image"), System.Drawing.Image)
        Me.miBold.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miBold.Name = "miBold"
        Me.miBold.Size = New System.Drawing.Size(23, 24)
        Me.miBold.Text = "Bold"
        Me.miBold.ToolTipText = "Toggle Bold"
        '
        'miItalic
        '
        Me.miItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miItalic.Image = CType(resources.GetObject("miItalic.Image"), System.Drawing.Image)
        Me.miItalic.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miItalic.Name = "miItalic"
        Me.miItalic.Size = New System.Drawing.Size(23, 24)
        Me.miItalic.Text = "Italic"
        Me.miItalic.ToolTipText = "Toggle Italic"
        '
        'miUnderline
        '
        Me.miUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUnderline.Image = CType(resources.GetObject("miUnderline.Image"), System.Drawing.Image)
        Me.miUnderline.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miUnderline.Name = "miUnderline"
        Me.miUnderline.Size = New System.Drawing.Size(23, 24)
        Me.miUnderline.Text = "Underline"
        Me.miUnderline.ToolTipText = "Toggle Underline"
        '
        'miStrikeOut
        '
        Me.miStrikeOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miStrikeOut.Image = CType(resources.GetObject("miStrikeOut.Image"), System.Drawing.Image)
        Me.miStrikeOut.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miStrikeOut.Name = "miStrikeOut"
        Me.miStrikeOut.Size = New System.Drawing.Size(23, 24)
        Me.miStrikeOut.Text = "StrikeOut"
        '
        'miSuperscript
        '
        Me.miSuperscript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miSuperscript.Image = CType(resources.GetObject("miSuperscript.Image"), System.Drawing.Image)
        Me.miSuperscript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miSuperscript.Name = "miSuperscript"
        Me.miSuperscript.Size = New System.Drawing.Size(23, 24)
        Me.miSuperscript.Text = "Superscript"
        Me.miSuperscript.ToolTipText = "Toggle Superscript"
        '
        'miSubscript
        '
        Me.miSubscript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miSubscript.Image = CType(resources.GetObject("miSubscript.Image"), System.Drawing.Image)
        Me.miSubscript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miSubscript.Name = "miSubscript"
        Me.miSubscript.Size = New System.Drawing.Size(23, 24)
        Me.miSubscript.Text = "Subscript"
        Me.miSubscript.ToolTipText = "Toggle Subscript"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'miLeftJustify
        '
        Me.miLeftJustify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miLeftJustify.Image = CType(resources.GetObject("miLeftJustify.Image"), System.Drawing.Image)
        Me.miLeftJustify.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miLeftJustify.Name = "miLeftJustify"
        Me.miLeftJustify.Size = New System.Drawing.Size(23, 24)
        Me.miLeftJustify.Text = "Left Justify"
        '
        'miCenter
        '
        Me.miCenter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miCenter.Image = CType(resources.GetObject("miCenter.Image"), System.Drawing.Image)
        Me.miCenter.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miCenter.Name = "miCenter"
        Me.miCenter.Size = New System.Drawing.Size(23, 24)
        Me.miCenter.Text = "Center"
        '
        'miRightJustify
        '
        Me.miRightJustify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miRightJustify.Image = CType(resources.GetObject("miRightJustify.Image"), System.Drawing.Image)
        Me.miRightJustify.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miRightJustify.Name = "miRightJustify"
        Me.miRightJustify.Size = New System.Drawing.Size(23, 24)
        Me.miRightJustify.Text = "Right Justify"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'miBullet
        '
        Me.miBullet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miBullet.Image = CType(resources.GetObject("miBullet.Image"), System.Drawing.Image)
        Me.miBullet.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.miBullet.Name = "miBullet"
        Me.miBullet.Size = New System.Drawing.Size(23, 24)
        Me.miBullet.Text = "Bullet"
        '
        'miParagraph
        '
        Me.miParagraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miParagraph.Image = CType(resources.GetObject("miParagraph.Image"), System.Drawing.Image)
        Me.miParagraph.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miParagraph.Name = "miParagraph"
        Me.miParagraph.Size = New System.Drawing.Size(23, 20)
        Me.miParagraph.Text = "Paragraph"
        Me.miParagraph.ToolTipText = "Paragraph Properties"
        '
        'miIncreaseIndent
        '
        Me.miIncreaseIndent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miIncreaseIndent.Image = CType(resources.GetObject("miIncreaseIndent.Image"), System.Drawing.Image)
        Me.miIncreaseIndent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miIncreaseIndent.Name = "miIncreaseIndent"
        Me.miIncreaseIndent.Size = New System.Drawing.Size(23, 24)
        Me.miIncreaseIndent.Text = "Increase Indent"
        '
        'miDecreaseIndent
        '
        Me.miDecreaseIndent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miDecreaseIndent.Image = CType(resources.GetObject("miDecreaseIndent.Image"), System.Drawing.Image)
        Me.miDecreaseIndent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miDecreaseIndent.Name = "miDecreaseIndent"
        Me.miDecreaseIndent.Size = New System.Drawing.Size(23, 24)
        Me.miDecreaseIndent.Text = "Decrease Indent"
        '
        'ContentsToolbar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlToolbar)
        Me.Name = "ContentsToolbar"
        Me.Size = New System.Drawing.Size(707, 49)
        Me.pnlToolbar.ResumeLayout(False)
        Me.tbToolbar.ResumeLayout(False)
        Me.tbToolbar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlToolbar As System.Windows.Forms.Panel
    Friend WithEvents tbToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents miFont As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents miFontSize As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents miFontLarger As System.Windows.Forms.ToolStripButton
    Friend WithEvents miFontSmaller As System.Windows.Forms.ToolStripButton
    Friend WithEvents miFontColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents miItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents miUnderline As System.Windows.Forms.ToolStripButton
    Friend WithEvents miStrikeOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents miSuperscript As System.Windows.Forms.ToolStripButton
    Friend WithEvents miSubscript As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miLeftJustify As System.Windows.Forms.ToolStripButton
    Friend WithEvents miCenter As System.Windows.Forms.ToolStripButton
    Friend WithEvents miRightJustify As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miBullet As System.Windows.Forms.ToolStripButton
    Friend WithEvents miParagraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents miDecreaseIndent As System.Windows.Forms.ToolStripButton
    Friend WithEvents miIncreaseIndent As System.Windows.Forms.ToolStripButton

End Class
