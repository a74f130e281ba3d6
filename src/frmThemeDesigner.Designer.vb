<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThemeDesigner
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
        Me.lstColors = New Filer_2012.SSListBox()
        Me.lblHue = New System.Windows.Forms.Label()
        Me.lblSat = New System.Windows.Forms.Label()
        Me.lblLum = New System.Windows.Forms.Label()
        Me.nudHue = New Filer_2012.SSNumericUpDown()
        Me.nudSat = New Filer_2012.SSNumericUpDown()
        Me.nudLum = New Filer_2012.SSNumericUpDown()
        Me.pnlSample = New System.Windows.Forms.Panel()
        Me.btnSaveAs = New Filer_2012.SSButton()
        Me.btnSave = New Filer_2012.SSButton()
        Me.btnRestore = New Filer_2012.SSButton()
        Me.btnSaveCode = New Filer_2012.SSButton()
        Me.btnClose = New Filer_2012.SSButton()
        Me.SuspendLayout()
        '
        'lstColors
        '
        Me.lstColors.FormattingEnabled = True
        Me.lstColors.IntegralHeight = True
        Me.lstColors.Location = New System.Drawing.Point(12, 12)
        Me.lstColors.Name = "lstColors"
        Me.lstColors.SelectedIndex = -1
        Me.lstColors.Size = New System.Drawing.Size(200, 260)
        Me.lstColors.TabIndex = 0
        '
        'lblHue
        '
        Me.lblHue.AutoSize = True
        Me.lblHue.Location = New System.Drawing.Point(228, 16)
        Me.lblHue.Name = "lblHue"
        Me.lblHue.Size = New System.Drawing.Size(70, 15)
        Me.lblHue.TabIndex = 1
        Me.lblHue.Text = "Hue:"
        '
        'nudHue
        '
        Me.nudHue.DecimalPlaces = 0
        Me.nudHue.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudHue.Location = New System.Drawing.Point(310, 12)
        Me.nudHue.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.nudHue.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHue.Name = "nudHue"
        Me.nudHue.Size = New System.Drawing.Size(60, 21)
        Me.nudHue.TabIndex = 2
        '
        'lblSat
        '
        Me.lblSat.AutoSize = True
        Me.lblSat.Location = New System.Drawing.Point(228, 48)
        Me.lblSat.Name = "lblSat"
        Me.lblSat.Size = New System.Drawing.Size(70, 15)
        Me.lblSat.TabIndex = 3
        Me.lblSat.Text = "Saturation:"
        '
        'nudSat
        '
        Me.nudSat.DecimalPlaces = 0
        Me.nudSat.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSat.Location = New System.Drawing.Point(310, 44)
        Me.nudSat.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.nudSat.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudSat.Name = "nudSat"
        Me.nudSat.Size = New System.Drawing.Size(60, 21)
        Me.nudSat.TabIndex = 4
        '
        'lblLum
        '
        Me.lblLum.AutoSize = True
        Me.lblLum.Location = New System.Drawing.Point(228, 80)
        Me.lblLum.Name = "lblLum"
        Me.lblLum.Size = New System.Drawing.Size(70, 15)
        Me.lblLum.TabIndex = 5
        Me.lblLum.Text = "Luminance:"
        '
        'nudLum
        '
        Me.nudLum.DecimalPlaces = 0
        Me.nudLum.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLum.Location = New System.Drawing.Point(310, 76)
        Me.nudLum.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.nudLum.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudLum.Name = "nudLum"
        Me.nudLum.Size = New System.Drawing.Size(60, 21)
        Me.nudLum.TabIndex = 6
        '
        'pnlSample
        '
        Me.pnlSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSample.Location = New System.Drawing.Point(228, 112)
        Me.pnlSample.Name = "pnlSample"
        Me.pnlSample.Size = New System.Drawing.Size(142, 60)
        Me.pnlSample.TabIndex = 7
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAs.IsDefault = False
        Me.btnSaveAs.Location = New System.Drawing.Point(12, 285)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(90, 27)
        Me.btnSaveAs.TabIndex = 8
        Me.btnSaveAs.Text = "Save As..."
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.IsDefault = False
        Me.btnSave.Location = New System.Drawing.Point(108, 285)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 27)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "Save"
        '
        'btnRestore
        '
        Me.btnRestore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRestore.IsDefault = False
        Me.btnRestore.Location = New System.Drawing.Point(204, 285)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(90, 27)
        Me.btnRestore.TabIndex = 10
        Me.btnRestore.Text = "Restore"
        '
        'btnSaveCode
        '
        Me.btnSaveCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveCode.IsDefault = False
        Me.btnSaveCode.Location = New System.Drawing.Point(300, 285)
        Me.btnSaveCode.Name = "btnSaveCode"
        Me.btnSaveCode.Size = New System.Drawing.Size(90, 27)
        Me.btnSaveCode.TabIndex = 11
        Me.btnSaveCode.Text = "Save as Code..."
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.IsDefault = True
        Me.btnClose.Location = New System.Drawing.Point(410, 285)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 27)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close"
        '
        'frmThemeDesigner
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(502, 324)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSaveCode)
        Me.Controls.Add(Me.btnRestore)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAs)
        Me.Controls.Add(Me.pnlSample)
        Me.Controls.Add(Me.nudLum)
        Me.Controls.Add(Me.nudSat)
        Me.Controls.Add(Me.nudHue)
        Me.Controls.Add(Me.lblLum)
        Me.Controls.Add(Me.lblSat)
        Me.Controls.Add(Me.lblHue)
        Me.Controls.Add(Me.lstColors)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmThemeDesigner"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Color Theme Designer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstColors As Filer_2012.SSListBox
    Friend WithEvents lblHue As System.Windows.Forms.Label
    Friend WithEvents lblSat As System.Windows.Forms.Label
    Friend WithEvents lblLum As System.Windows.Forms.Label
    Friend WithEvents nudHue As Filer_2012.SSNumericUpDown
    Friend WithEvents nudSat As Filer_2012.SSNumericUpDown
    Friend WithEvents nudLum As Filer_2012.SSNumericUpDown
    Friend WithEvents pnlSample As System.Windows.Forms.Panel
    Friend WithEvents btnSaveAs As Filer_2012.SSButton
    Friend WithEvents btnSave As Filer_2012.SSButton
    Friend WithEvents btnRestore As Filer_2012.SSButton
    Friend WithEvents btnSaveCode As Filer_2012.SSButton
    Friend WithEvents btnClose As Filer_2012.SSButton
End Class
