<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Contents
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblModified = New System.Windows.Forms.Label()
        Me.lblCreated = New System.Windows.Forms.Label()
        Me.tbContentsToolbar = New Filer_2012.ContentsToolbar()
        Me.txtTemplate = New Filer_2012.Contents_Template()
        Me.txtContents = New Filer_2012.Contents_Normal()
        Me.SuspendLayout()
        '
        'lblModified
        '
        Me.lblModified.AutoSize = True
        Me.lblModified.BackColor = System.Drawing.Color.Transparent
        Me.lblModified.Location = New System.Drawing.Point(166, 262)
        Me.lblModified.Name = "lblModified"
        Me.lblModified.Size = New System.Drawing.Size(99, 13)
        Me.lblModified.TabIndex = 10
        Me.lblModified.Text = "Modified: Unknown"
        Me.lblModified.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblCreated
        '
        Me.lblCreated.AutoSize = True
        Me.lblCreated.BackColor = System.Drawing.Color.Transparent
        Me.lblCreated.Location = New System.Drawing.Point(3, 262)
        Me.lblCreated.Name = "lblCreated"
        Me.lblCreated.Size = New System.Drawing.Size(96, 13)
        Me.lblCreated.TabIndex = 9
        Me.lblCreated.Text = "Created: Unknown"
        Me.lblCreated.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tbContentsToolbar
        '
        Me.tbContentsToolbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbContentsToolbar.Location = New System.Drawing.Point(0, 0)
        Me.tbContentsToolbar.Name = "tbContentsToolbar"
        Me.tbContentsToolbar.Size = New System.Drawing.Size(584, 32)
        Me.tbContentsToolbar.TabIndex = 13
        '
        'txtTemplate
        '
        Me.txtTemplate.ArticleID = 0
        Me.txtTemplate.BackColor = System.Drawing.Color.Transparent
        Me.txtTemplate.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtTemplate.HangingIndent = 0
        Me.txtTemplate.LeftIndent = 0
        Me.txtTemplate.Location = New System.Drawing.Point(248, 32)
        Me.txtTemplate.Name = "txtTemplate"
        Me.txtTemplate.Size = New System.Drawing.Size(183, 215)
        Me.txtTemplate.TabIndex = 1
        Me.txtTemplate.Visible = False
        '
        'txtContents
        '
        Me.txtContents.ArticleID = 0
        Me.txtContents.BackColor = System.Drawing.Color.Transparent
        Me.txtContents.Caption = "Contents"
        Me.txtContents.Changed = True
        Me.txtContents.ContentsType = Filer_2012.Contents_Normal.ContentsTypes.Normal
        Me.txtContents.HangingIndent = 0
        Me.txtContents.LeftIndent = 0
        Me.txtContents.Location = New System.Drawing.Point(10, 32)
        Me.txtContents.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtContents.Name = "txtContents"
        Me.txtContents.RightIndent = 0
        Me.txtContents.SelectionBullet = False
        Me.txtContents.SelectionFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContents.Size = New System.Drawing.Size(227, 215)
        Me.txtContents.TabIndex = 0
        Me.txtContents.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Contents
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tbContentsToolbar)
        Me.Controls.Add(Me.lblModified)
        Me.Controls.Add(Me.lblCreated)
        Me.Controls.Add(Me.txtTemplate)
        Me.Controls.Add(Me.txtContents)
        Me.Name = "Contents"
        Me.Size = New System.Drawing.Size(585, 287)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtContents As Contents_Normal
    Friend WithEvents txtTemplate As Contents_Template
    Friend WithEvents lblModified As System.Windows.Forms.Label
    Friend WithEvents lblCreated As System.Windows.Forms.Label
    Friend WithEvents tbContentsToolbar As ContentsToolbar

End Class
