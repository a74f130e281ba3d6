<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseThemeName
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Me.InfoPane1 = New Filer_2012.InfoPane
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnOK = New Filer_2012.SSButton
        Me.btnCancel = New Filer_2012.SSButton
        Me.lstThemes = New Filer_2012.SSListBox
        Me.txtThemeName = New Filer_2012.SSTextBox
        Me.SuspendLayout()
        '
        'InfoPane1
        '
        Me.InfoPane1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoPane1.FaceColor = System.Drawing.SystemColors.Info
        Me.InfoPane1.InfoText = "You can enter a new name for your color theme below or you can choose an existing" & _
            " color theme to overwrite."
        Me.InfoPane1.Location = New System.Drawing.Point(12, 12)
        Me.InfoPane1.Name = "InfoPane1"
        Me.InfoPane1.Size = New System.Drawing.Size(392, 48)
        Me.InfoPane1.TabIndex = 0
        Me.InfoPane1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(392, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Add a new color theme name here or choose an existing theme below:"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(324, 243)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 27)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnCancel.IsDefault = False
        Me.btnCancel.Location = New System.Drawing.Point(238, 243)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 27)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'lstThemes
        '
        Me.lstThemes.FormattingEnabled = True
        Me.lstThemes.IntegralHeight = True
        Me.lstThemes.Location = New System.Drawing.Point(12, 113)
        Me.lstThemes.Name = "lstThemes"
        Me.lstThemes.SelectedIndex = -1
        Me.lstThemes.Size = New System.Drawing.Size(392, 100)
        Me.lstThemes.TabIndex = 3
        Me.lstThemes.Text = "SsListBox1"
        '
        'txtThemeName
        '
        Me.txtThemeName.Location = New System.Drawing.Point(12, 86)
        Me.txtThemeName.MaxLength = 40
        Me.txtThemeName.Multiline = False
        Me.txtThemeName.Name = "txtThemeName"
        Me.txtThemeName.SelectionLength = 0
        Me.txtThemeName.SelectionStart = 0
        Me.txtThemeName.Size = New System.Drawing.Size(392, 22)
        Me.txtThemeName.TabIndex = 2
        '
        'frmChooseThemeName
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(416, 282)
        Me.Controls.Add(Me.txtThemeName)
        Me.Controls.Add(Me.lstThemes)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.InfoPane1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.KeyPreview = True
        Me.Name = "frmChooseThemeName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Choose a Name for your Color Theme"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InfoPane1 As Filer_2012.InfoPane
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As Filer_2012.SSButton
    Friend WithEvents btnCancel As Filer_2012.SSButton
    Friend WithEvents lstThemes As Filer_2012.SSListBox
    Friend WithEvents txtThemeName As Filer_2012.SSTextBox
End Class
