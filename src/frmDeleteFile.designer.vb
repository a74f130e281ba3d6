<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeleteFile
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
        Me.btnCancel = New Filer_2012.SSButton()
        Me.btnOK = New Filer_2012.SSButton()
        Me.chkDeleteReport = New Filer_2012.SSCheckBox()
        Me.chkDeleteBackups = New Filer_2012.SSCheckBox()
        Me.infMessage = New Filer_2012.InfoPane()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnCancel.IsDefault = False
        Me.btnCancel.Location = New System.Drawing.Point(420, 165)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 27)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(334, 165)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 27)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'chkDeleteReport
        '
        Me.chkDeleteReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkDeleteReport.Checked = True
        Me.chkDeleteReport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDeleteReport.Location = New System.Drawing.Point(26, 174)
        Me.chkDeleteReport.Name = "chkDeleteReport"
        Me.chkDeleteReport.Size = New System.Drawing.Size(107, 16)
        Me.chkDeleteReport.TabIndex = 6
        Me.chkDeleteReport.Text = "Delete Report"
        '
        'chkDeleteBackups
        '
        Me.chkDeleteBackups.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkDeleteBackups.Checked = True
        Me.chkDeleteBackups.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDeleteBackups.Location = New System.Drawing.Point(26, 154)
        Me.chkDeleteBackups.Name = "chkDeleteBackups"
        Me.chkDeleteBackups.Size = New System.Drawing.Size(117, 16)
        Me.chkDeleteBackups.TabIndex = 5
        Me.chkDeleteBackups.Text = "Delete Backups"
        '
        'infMessage
        '
        Me.infMessage.FaceColor = System.Drawing.SystemColors.Info
        Me.infMessage.InfoText = "NoteFiler will delete this database: '%1'. Please choose if you would like backup" &
    "s and the report file to be deleted also."
        Me.infMessage.Location = New System.Drawing.Point(19, 20)
        Me.infMessage.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.infMessage.Name = "infMessage"
        Me.infMessage.Size = New System.Drawing.Size(481, 125)
        Me.infMessage.TabIndex = 2
        '
        'frmDeleteFile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(512, 204)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkDeleteReport)
        Me.Controls.Add(Me.chkDeleteBackups)
        Me.Controls.Add(Me.infMessage)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmDeleteFile"
        Me.Text = "frmDeleteFile"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents infMessage As Filer_2012.InfoPane
    Friend WithEvents chkDeleteBackups As Filer_2012.SSCheckBox
    Friend WithEvents chkDeleteReport As Filer_2012.SSCheckBox
    Friend WithEvents btnOK As Filer_2012.SSButton
    Friend WithEvents btnCancel As Filer_2012.SSButton
End Class
