<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSSlider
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
        Me.SsButton1 = New Filer_2012.SSButton
        Me.SuspendLayout()
        '
        'SsButton1
        '
        Me.SsButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.SsButton1.IsDefault = False
        Me.SsButton1.Location = New System.Drawing.Point(0, 3)
        Me.SsButton1.Name = "SsButton1"
        Me.SsButton1.Size = New System.Drawing.Size(10, 17)
        Me.SsButton1.TabIndex = 0
        '
        'SSSlider
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SsButton1)
        Me.Name = "SSSlider"
        Me.Size = New System.Drawing.Size(150, 25)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SsButton1 As Filer_2012.SSButton

End Class
