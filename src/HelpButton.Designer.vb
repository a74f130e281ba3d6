<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelpButton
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HelpButton))
        Me.Icons = New System.Windows.Forms.PictureBox
        CType(Me.Icons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Icons
        '
        Me.Icons.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icons.Image = CType(resources.GetObject("Icons.Image"), System.Drawing.Image)
        Me.Icons.Location = New System.Drawing.Point(1, 1)
        Me.Icons.Name = "Icons"
        Me.Icons.Size = New System.Drawing.Size(16, 16)
        Me.Icons.TabIndex = 1
        Me.Icons.TabStop = False
        '
        'HelpButton
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Icons)
        Me.Name = "HelpButton"
        Me.Size = New System.Drawing.Size(19, 19)
        CType(Me.Icons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Icons As System.Windows.Forms.PictureBox

End Class
