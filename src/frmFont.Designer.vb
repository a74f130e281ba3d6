<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFont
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
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.btnOK = New Filer_2012.SSButton()
        Me.cboFontName = New Filer_2012.SSComboBox()
        Me.cboFontSize = New Filer_2012.SSComboBox()
        Me.SuspendLayout()
        '
        'lblFontName
        '
        Me.lblFontName.AutoSize = True
        Me.lblFontName.Location = New System.Drawing.Point(12, 17)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(34, 15)
        Me.lblFontName.TabIndex = 0
        Me.lblFontName.Text = "Font:"
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(12, 49)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(60, 15)
        Me.lblFontSize.TabIndex = 2
        Me.lblFontSize.Text = "Font Size:"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(268, 82)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 27)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'cboFontName
        '
        Me.cboFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboFontName.Location = New System.Drawing.Point(78, 12)
        Me.cboFontName.Name = "cboFontName"
        Me.cboFontName.SelectedIndex = -1
        Me.cboFontName.SelectedItem = Nothing
        Me.cboFontName.SelectionLength = 0
        Me.cboFontName.SelectionStart = 0
        Me.cboFontName.Size = New System.Drawing.Size(199, 25)
        Me.cboFontName.TabIndex = 1
        '
        'cboFontSize
        '
        Me.cboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboFontSize.Location = New System.Drawing.Point(78, 43)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.SelectedIndex = -1
        Me.cboFontSize.SelectedItem = Nothing
        Me.cboFontSize.SelectionLength = 0
        Me.cboFontSize.SelectionStart = 0
        Me.cboFontSize.Size = New System.Drawing.Size(70, 25)
        Me.cboFontSize.TabIndex = 3
        Me.cboFontSize.Text = "10"
        '
        'frmFont
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(360, 121)
        Me.Controls.Add(Me.cboFontSize)
        Me.Controls.Add(Me.cboFontName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblFontSize)
        Me.Controls.Add(Me.lblFontName)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFont"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Font Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents btnOK As Filer_2012.SSButton
    Friend WithEvents cboFontName As Filer_2012.SSComboBox
    Friend WithEvents cboFontSize As Filer_2012.SSComboBox
End Class
