<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSNumericUpDown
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
        Me.nudControl = New System.Windows.Forms.NumericUpDown
        CType(Me.nudControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudControl
        '
        Me.nudControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nudControl.Location = New System.Drawing.Point(0, 0)
        Me.nudControl.Name = "nudControl"
        Me.nudControl.Size = New System.Drawing.Size(56, 16)
        Me.nudControl.TabIndex = 0
        '
        'SSNumericUpDown
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.nudControl)
        Me.Name = "SSNumericUpDown"
        Me.Size = New System.Drawing.Size(71, 21)
        CType(Me.nudControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents nudControl As System.Windows.Forms.NumericUpDown

End Class
