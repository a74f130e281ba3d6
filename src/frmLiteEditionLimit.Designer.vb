<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLiteEditionLimit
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
        Me.btnClose = New Filer_2012.SSButton()
        Me.btnOK = New Filer_2012.SSButton()
        Me.infNotice = New Filer_2012.InfoPane()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnClose.IsDefault = False
        Me.btnClose.Location = New System.Drawing.Point(346, 206)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(93, 31)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "Close"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(13, 206)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(325, 31)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "Show me information about NoteFiler Pro"
        '
        'infNotice
        '
        Me.infNotice.FaceColor = System.Drawing.SystemColors.Info
        Me.infNotice.InfoText = "Notice"
        Me.infNotice.Location = New System.Drawing.Point(14, 14)
        Me.infNotice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.infNotice.Name = "infNotice"
        Me.infNotice.Size = New System.Drawing.Size(425, 173)
        Me.infNotice.TabIndex = 11
        '
        'frmLiteEditionLimit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(453, 251)
        Me.Controls.Add(Me.infNotice)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmLiteEditionLimit"
        Me.Text = "Lite Edition Notice"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As Filer_2012.SSButton
    Friend WithEvents btnOK As Filer_2012.SSButton
    Friend WithEvents infNotice As Filer_2012.InfoPane
End Class
