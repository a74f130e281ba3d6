<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Contents_Normal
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
        Me.lblListName = New System.Windows.Forms.Label()
        Me.txtContents = New Filer_2012.ContentsBox(True, True)
        Me.SuspendLayout()
        '
        'lblListName
        '
        Me.lblListName.AutoSize = True
        Me.lblListName.BackColor = System.Drawing.Color.Transparent
        Me.lblListName.Location = New System.Drawing.Point(0, 0)
        Me.lblListName.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblListName.Name = "lblListName"
        Me.lblListName.Size = New System.Drawing.Size(49, 13)
        Me.lblListName.TabIndex = 3
        Me.lblListName.Text = "Contents"
        Me.lblListName.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtContents
        '
        Me.txtContents.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtContents.Changed = False
        Me.txtContents.ContentsBoxType = Filer_2012.ContentsBox.ContentsBoxTypes.RTF
        Me.txtContents.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtContents.HangingIndent = 0
        Me.txtContents.LeftIndent = 0
        Me.txtContents.Location = New System.Drawing.Point(5, 30)
        Me.txtContents.Margin = New System.Windows.Forms.Padding(0)
        Me.txtContents.MultiLine = True
        Me.txtContents.Name = "txtContents"
        Me.txtContents.ArticleID = 0
        Me.txtContents.RightIndent = 0
        Me.txtContents.SelectedText = ""
        Me.txtContents.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtContents.SelectionBullet = False
        Me.txtContents.SelectionFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContents.Size = New System.Drawing.Size(212, 199)
        Me.txtContents.TabIndex = 9
        '
        'Contents_Normal
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.txtContents)
        Me.Controls.Add(Me.lblListName)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "Contents_Normal"
        Me.Size = New System.Drawing.Size(250, 283)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblListName As System.Windows.Forms.Label
    Friend WithEvents txtContents As ContentsBox
End Class
