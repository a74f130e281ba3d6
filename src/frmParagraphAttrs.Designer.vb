<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParagraphAttrs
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
        Me.grpJustification = New SSGroupBox()
        Me.optRight = New SSRadioButton()
        Me.optCenter = New SSRadioButton()
        Me.optLeft = New SSRadioButton()
        Me.SsGroupBox1 = New SSGroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudHangingIndent = New SSNumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudRightIndent = New SSNumericUpDown()
        Me.nudLeftIndent = New SSNumericUpDown()
        Me.btnOK = New SSButton()
        Me.grpJustification.SuspendLayout()
        Me.SsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpJustification
        '
        Me.grpJustification.Controls.Add(Me.optRight)
        Me.grpJustification.Controls.Add(Me.optCenter)
        Me.grpJustification.Controls.Add(Me.optLeft)
        Me.grpJustification.ForwardFocus = True
        Me.grpJustification.Location = New System.Drawing.Point(12, 135)
        Me.grpJustification.Name = "grpJustification"
        Me.grpJustification.Size = New System.Drawing.Size(223, 96)
        Me.grpJustification.TabIndex = 5
        Me.grpJustification.Text = "Justifcation"
        '
        'optRight
        '
        Me.optRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optRight.Checked = False
        Me.optRight.Location = New System.Drawing.Point(20, 69)
        Me.optRight.Name = "optRight"
        Me.optRight.Size = New System.Drawing.Size(60, 17)
        Me.optRight.TabIndex = 5
        Me.optRight.Text = "Right"
        '
        'optCenter
        '
        Me.optCenter.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optCenter.Checked = False
        Me.optCenter.Location = New System.Drawing.Point(20, 46)
        Me.optCenter.Name = "optCenter"
        Me.optCenter.Size = New System.Drawing.Size(68, 17)
        Me.optCenter.TabIndex = 4
        Me.optCenter.Text = "Center"
        '
        'optLeft
        '
        Me.optLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optLeft.Checked = False
        Me.optLeft.Location = New System.Drawing.Point(20, 23)
        Me.optLeft.Name = "optLeft"
        Me.optLeft.Size = New System.Drawing.Size(52, 17)
        Me.optLeft.TabIndex = 3
        Me.optLeft.Text = "Left"
        '
        'SsGroupBox1
        '
        Me.SsGroupBox1.Controls.Add(Me.Label1)
        Me.SsGroupBox1.Controls.Add(Me.Label2)
        Me.SsGroupBox1.Controls.Add(Me.nudHangingIndent)
        Me.SsGroupBox1.Controls.Add(Me.Label3)
        Me.SsGroupBox1.Controls.Add(Me.nudRightIndent)
        Me.SsGroupBox1.Controls.Add(Me.nudLeftIndent)
        Me.SsGroupBox1.ForwardFocus = True
        Me.SsGroupBox1.Location = New System.Drawing.Point(12, 11)
        Me.SsGroupBox1.Name = "SsGroupBox1"
        Me.SsGroupBox1.Size = New System.Drawing.Size(221, 114)
        Me.SsGroupBox1.TabIndex = 4
        Me.SsGroupBox1.Text = "Indents"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "From left margin:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "From right margin:"
        '
        'nudHangingIndent
        '
        Me.nudHangingIndent.DecimalPlaces = 2
        Me.nudHangingIndent.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.nudHangingIndent.Location = New System.Drawing.Point(131, 78)
        Me.nudHangingIndent.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudHangingIndent.Minimum = New Decimal(New Integer() {7, 0, 0, -2147483648})
        Me.nudHangingIndent.Name = "nudHangingIndent"
        Me.nudHangingIndent.Size = New System.Drawing.Size(71, 21)
        Me.nudHangingIndent.TabIndex = 2
        Me.nudHangingIndent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Hanging:"
        '
        'nudRightIndent
        '
        Me.nudRightIndent.DecimalPlaces = 2
        Me.nudRightIndent.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.nudRightIndent.Location = New System.Drawing.Point(131, 51)
        Me.nudRightIndent.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudRightIndent.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRightIndent.Name = "nudRightIndent"
        Me.nudRightIndent.Size = New System.Drawing.Size(71, 21)
        Me.nudRightIndent.TabIndex = 1
        Me.nudRightIndent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'nudLeftIndent
        '
        Me.nudLeftIndent.DecimalPlaces = 2
        Me.nudLeftIndent.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.nudLeftIndent.Location = New System.Drawing.Point(131, 24)
        Me.nudLeftIndent.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudLeftIndent.Minimum = New Decimal(New Integer() {7, 0, 0, -2147483648})
        Me.nudLeftIndent.Name = "nudLeftIndent"
        Me.nudLeftIndent.Size = New System.Drawing.Size(71, 21)
        Me.nudLeftIndent.TabIndex = 0
        Me.nudLeftIndent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(155, 248)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'frmParagraphAttrs
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(247, 285)
        Me.Controls.Add(Me.grpJustification)
        Me.Controls.Add(Me.SsGroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParagraphAttrs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Paragraph Properties"
        Me.grpJustification.ResumeLayout(False)
        Me.SsGroupBox1.ResumeLayout(False)
        Me.SsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnOK As SSButton
    Friend WithEvents SsGroupBox1 As SSGroupBox
    Friend WithEvents nudHangingIndent As SSNumericUpDown
    Friend WithEvents nudRightIndent As SSNumericUpDown
    Friend WithEvents nudLeftIndent As SSNumericUpDown
    Friend WithEvents grpJustification As SSGroupBox
    Friend WithEvents optRight As SSRadioButton
    Friend WithEvents optCenter As SSRadioButton
    Friend WithEvents optLeft As SSRadioButton
End Class
