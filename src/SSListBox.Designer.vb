<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSListBox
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
        Me.lstList = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'lstList
        '
        Me.lstList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstList.FormattingEnabled = True
        Me.lstList.Location = New System.Drawing.Point(13, 16)
        Me.lstList.Name = "lstList"
        Me.lstList.Size = New System.Drawing.Size(120, 91)
        Me.lstList.TabIndex = 0
        '
        'SSListBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lstList)
        Me.Name = "SSListBox"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstList As System.Windows.Forms.ListBox

End Class
