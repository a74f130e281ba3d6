<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSComboBox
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
        Me.cboCombo = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cboCombo
        '
        Me.cboCombo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboCombo.FormattingEnabled = True
        Me.cboCombo.Location = New System.Drawing.Point(1, 1)
        Me.cboCombo.Name = "cboCombo"
        Me.cboCombo.Size = New System.Drawing.Size(121, 21)
        Me.cboCombo.TabIndex = 0
        '
        'SSComboBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cboCombo)
        Me.Name = "SSComboBox"
        Me.Size = New System.Drawing.Size(126, 26)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboCombo As System.Windows.Forms.ComboBox

End Class
