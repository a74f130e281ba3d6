<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Contents_Template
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
        Me.scrScroll = New System.Windows.Forms.VScrollBar()
        Me.pnlContainer = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'scrScroll
        '
        Me.scrScroll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scrScroll.Location = New System.Drawing.Point(264, 0)
        Me.scrScroll.Name = "scrScroll"
        Me.scrScroll.Size = New System.Drawing.Size(17, 305)
        Me.scrScroll.TabIndex = 0
        '
        'pnlContainer
        '
        Me.pnlContainer.Location = New System.Drawing.Point(3, 40)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(233, 261)
        Me.pnlContainer.TabIndex = 1
        '
        'TemplateBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlContainer)
        Me.Controls.Add(Me.scrScroll)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Name = "TemplateBox"
        Me.Size = New System.Drawing.Size(283, 305)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents scrScroll As System.Windows.Forms.VScrollBar
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel

End Class
