<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FieldEditor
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
        Me.rtFieldValue = New System.Windows.Forms.RichTextBox()
        Me.txtFieldValue = New System.Windows.Forms.TextBox()
        Me.chkFieldValue = New System.Windows.Forms.CheckBox()
        Me.spnSpaceValue = New System.Windows.Forms.NumericUpDown()
        Me.cboListValue = New System.Windows.Forms.ComboBox()
        CType(Me.spnSpaceValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtFieldValue
        '
        Me.rtFieldValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtFieldValue.Location = New System.Drawing.Point(88, 32)
        Me.rtFieldValue.Name = "rtFieldValue"
        Me.rtFieldValue.Size = New System.Drawing.Size(116, 30)
        Me.rtFieldValue.TabIndex = 1
        Me.rtFieldValue.Text = ""
        Me.rtFieldValue.Visible = False
        '
        'txtFieldValue
        '
        Me.txtFieldValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFieldValue.Location = New System.Drawing.Point(88, 68)
        Me.txtFieldValue.Name = "txtFieldValue"
        Me.txtFieldValue.Size = New System.Drawing.Size(116, 21)
        Me.txtFieldValue.TabIndex = 2
        Me.txtFieldValue.Visible = False
        '
        'chkFieldValue
        '
        Me.chkFieldValue.AutoSize = True
        Me.chkFieldValue.Location = New System.Drawing.Point(88, 122)
        Me.chkFieldValue.Name = "chkFieldValue"
        Me.chkFieldValue.Size = New System.Drawing.Size(15, 14)
        Me.chkFieldValue.TabIndex = 3
        Me.chkFieldValue.UseVisualStyleBackColor = True
        Me.chkFieldValue.Visible = False
        '
        'spnSpaceValue
        '
        Me.spnSpaceValue.DecimalPlaces = 2
        Me.spnSpaceValue.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnSpaceValue.Location = New System.Drawing.Point(88, 95)
        Me.spnSpaceValue.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.spnSpaceValue.Name = "spnSpaceValue"
        Me.spnSpaceValue.Size = New System.Drawing.Size(53, 21)
        Me.spnSpaceValue.TabIndex = 5
        '
        'cboListValue
        '
        Me.cboListValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboListValue.FormattingEnabled = True
        Me.cboListValue.Location = New System.Drawing.Point(88, 3)
        Me.cboListValue.Name = "cboListValue"
        Me.cboListValue.Size = New System.Drawing.Size(140, 23)
        Me.cboListValue.TabIndex = 4
        Me.cboListValue.Visible = False
        '
        'FieldEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.chkFieldValue)
        Me.Controls.Add(Me.spnSpaceValue)
        Me.Controls.Add(Me.cboListValue)
        Me.Controls.Add(Me.txtFieldValue)
        Me.Controls.Add(Me.rtFieldValue)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FieldEditor"
        Me.Size = New System.Drawing.Size(255, 151)
        CType(Me.spnSpaceValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtFieldValue As System.Windows.Forms.RichTextBox
    Friend WithEvents txtFieldValue As System.Windows.Forms.TextBox
    Friend WithEvents chkFieldValue As System.Windows.Forms.CheckBox
    Friend WithEvents cboListValue As System.Windows.Forms.ComboBox
    Friend WithEvents spnSpaceValue As System.Windows.Forms.NumericUpDown

End Class
