<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateIsAvailable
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
        Me.btnWhatsNew = New Filer_2012.SSButton()
        Me.btnUpdate = New Filer_2012.SSButton()
        Me.btnClose = New Filer_2012.SSButton()
        Me.InfoPane1 = New Filer_2012.InfoPane()
        Me.SuspendLayout()
        '
        'btnWhatsNew
        '
        Me.btnWhatsNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWhatsNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnWhatsNew.IsDefault = False
        Me.btnWhatsNew.Location = New System.Drawing.Point(357, 45)
        Me.btnWhatsNew.Name = "btnWhatsNew"
        Me.btnWhatsNew.Size = New System.Drawing.Size(80, 27)
        Me.btnWhatsNew.TabIndex = 3
        Me.btnWhatsNew.Text = "What's New?"
        Me.btnWhatsNew.Visible = False
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnUpdate.IsDefault = False
        Me.btnUpdate.Location = New System.Drawing.Point(357, 12)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(80, 27)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.Text = "Update"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnClose.IsDefault = False
        Me.btnClose.Location = New System.Drawing.Point(357, 78)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 27)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'InfoPane1
        '
        Me.InfoPane1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoPane1.FaceColor = System.Drawing.SystemColors.Info
        Me.InfoPane1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.InfoPane1.InfoText = ""
        Me.InfoPane1.Location = New System.Drawing.Point(12, 12)
        Me.InfoPane1.Name = "InfoPane1"
        Me.InfoPane1.Size = New System.Drawing.Size(327, 169)
        Me.InfoPane1.TabIndex = 0
        '
        'frmUpdateIsAvailable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(449, 192)
        Me.Controls.Add(Me.btnWhatsNew)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.InfoPane1)
        Me.Name = "frmUpdateIsAvailable"
        Me.Text = "frmUpdateIsAvailable"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InfoPane1 As Filer_2012.InfoPane
    Friend WithEvents btnClose As Filer_2012.SSButton
    Friend WithEvents btnUpdate As Filer_2012.SSButton
    Friend WithEvents btnWhatsNew As SSButton
End Class
