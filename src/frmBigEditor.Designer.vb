<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBigEditor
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtContents = New Filer_2012.Contents()
        Me.SuspendLayout()
        '
        'txtContents
        '
        Me.txtContents.Caption = "Contents"
        Me.txtContents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtContents.Name = "txtContents"
        Me.txtContents.ShowCreateEditDates = False
        Me.txtContents.TabIndex = 0
        '
        'frmBigEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.txtContents)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmBigEditor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Contents"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtContents As Filer_2012.Contents

End Class
