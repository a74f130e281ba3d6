<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSTextBox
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
        Me.txtTextbox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtTextbox
        '
        Me.txtTextbox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTextbox.Location = New System.Drawing.Point(0, 0)
        Me.txtTextbox.Name = "txtTextbox"
        Me.txtTextbox.Size = New System.Drawing.Size(100, 13)
        Me.txtTextbox.TabIndex = 0
        '
        'SSTextBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.txtTextbox)
        Me.Name = "SSTextBox"
        Me.Size = New System.Drawing.Size(150, 33)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtTextbox As System.Windows.Forms.TextBox

End Class
