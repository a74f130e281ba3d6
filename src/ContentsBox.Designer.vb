<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContentsBox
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
        Me.txtContents = New Filer_2012.TextBoxWithFormatting()
        Me.SuspendLayout()
        '
        'txtContents
        '
        Me.txtContents.AcceptsTab = True
        Me.txtContents.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtContents.EnableAutoDragDrop = True
        Me.txtContents.HideSelection = False
        Me.txtContents.Location = New System.Drawing.Point(0, 0)
        Me.txtContents.MaxLength = 0
        Me.txtContents.Name = "txtContents"
        Me.txtContents.Size = New System.Drawing.Size(133, 125)
        Me.txtContents.TabIndex = 0
        Me.txtContents.Text = ""
        '
        'ContentsBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.txtContents)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ContentsBox"
        Me.Size = New System.Drawing.Size(150, 151)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtContents As System.Windows.Forms.RichTextBox

End Class
