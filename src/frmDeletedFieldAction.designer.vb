<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeletedFieldAction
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeletedFieldAction))
        Me.lblExistingFields = New System.Windows.Forms.Label()
        Me.lblFieldDoesNotExist = New System.Windows.Forms.Label()
        Me.lblDeletedField = New System.Windows.Forms.Label()
        Me.lblInstructions = New Filer_2012.InfoPane()
        Me.lstFields = New Filer_2012.TextButtonList()
        Me.HelpButton1 = New Filer_2012.HelpButton()
        Me.optAppend = New Filer_2012.SSRadioButton()
        Me.optDelete = New Filer_2012.SSRadioButton()
        Me.btnOK = New Filer_2012.SSButton()
        Me.lblAction = New Filer_2012.SSPreferencesSection()
        Me.SuspendLayout()
        '
        'lblExistingFields
        '
        Me.lblExistingFields.AutoSize = True
        Me.lblExistingFields.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblExistingFields.Location = New System.Drawing.Point(305, 150)
        Me.lblExistingFields.Name = "lblExistingFields"
        Me.lblExistingFields.Size = New System.Drawing.Size(120, 15)
        Me.lblExistingFields.TabIndex = 2
        Me.lblExistingFields.Text = "Append to this Field:"
        '
        'lblFieldDoesNotExist
        '
        Me.lblFieldDoesNotExist.AutoSize = True
        Me.lblFieldDoesNotExist.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblFieldDoesNotExist.Location = New System.Drawing.Point(12, 18)
        Me.lblFieldDoesNotExist.Name = "lblFieldDoesNotExist"
        Me.lblFieldDoesNotExist.Size = New System.Drawing.Size(280, 15)
        Me.lblFieldDoesNotExist.TabIndex = 6
        Me.lblFieldDoesNotExist.Text = "This field does not exist in the updated template:"
        '
        'lblDeletedField
        '
        Me.lblDeletedField.AutoSize = True
        Me.lblDeletedField.Location = New System.Drawing.Point(298, 18)
        Me.lblDeletedField.Name = "lblDeletedField"
        Me.lblDeletedField.Size = New System.Drawing.Size(68, 15)
        Me.lblDeletedField.TabIndex = 7
        Me.lblDeletedField.Text = "FieldName"
        '
        'lblInstructions
        '
        Me.lblInstructions.FaceColor = System.Drawing.SystemColors.Info
        Me.lblInstructions.InfoText = resources.GetString("lblInstructions.InfoText")
        Me.lblInstructions.Location = New System.Drawing.Point(15, 38)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(580, 94)
        Me.lblInstructions.TabIndex = 8
        '
        'lstFields
        '
        Me.lstFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFields.ButtonBorderStyle = Filer_2012.TextButton.TextButtonBorderStyle.BottomOnly
        Me.lstFields.ButtonFaceColor = System.Drawing.SystemColors.ButtonFace
        Me.lstFields.ButtonFaceColor2 = System.Drawing.Color.LightGray
        Me.lstFields.ButtonSelectedFaceColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lstFields.ButtonSelectedFaceColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.lstFields.ButtonStyle = Filer_2012.TextButton.TextButtonStyle.Gradient
        Me.lstFields.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lstFields.Location = New System.Drawing.Point(308, 168)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.SelectedIndex = 0
        Me.lstFields.Size = New System.Drawing.Size(287, 168)
        Me.lstFields.SpaceBetweenButtons = 0
        Me.lstFields.TabIndex = 1
        '
        'HelpButton1
        '
        Me.HelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.HelpButton1.Location = New System.Drawing.Point(587, 2)
        Me.HelpButton1.Name = "HelpButton1"
        Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
        Me.HelpButton1.TabIndex = 10
        '
        'optAppend
        '
        Me.optAppend.Checked = True
        Me.optAppend.Location = New System.Drawing.Point(12, 175)
        Me.optAppend.Name = "optAppend"
        Me.optAppend.Size = New System.Drawing.Size(282, 17)
        Me.optAppend.TabIndex = 11
        Me.optAppend.Text = "Append the field's contents to the field I specify"
        '
        'optDelete
        '
        Me.optDelete.Checked = False
        Me.optDelete.Location = New System.Drawing.Point(12, 198)
        Me.optDelete.Name = "optDelete"
        Me.optDelete.Size = New System.Drawing.Size(175, 17)
        Me.optDelete.TabIndex = 12
        Me.optDelete.Text = "Discard the field's contents"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(515, 351)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 27)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "OK"
        '
        'lblAction
        '
        Me.lblAction.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAction.Location = New System.Drawing.Point(12, 148)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(280, 21)
        Me.lblAction.TabIndex = 14
        Me.lblAction.Text = "Action"
        '
        'frmDeletedFieldAction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(607, 390)
        Me.Controls.Add(Me.lblAction)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.optDelete)
        Me.Controls.Add(Me.optAppend)
        Me.Controls.Add(Me.HelpButton1)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.lblDeletedField)
        Me.Controls.Add(Me.lblFieldDoesNotExist)
        Me.Controls.Add(Me.lblExistingFields)
        Me.Controls.Add(Me.lstFields)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeletedFieldAction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDeletedFieldAction"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstFields As Filer_2012.TextButtonList
    Friend WithEvents lblExistingFields As System.Windows.Forms.Label
    Friend WithEvents lblFieldDoesNotExist As System.Windows.Forms.Label
    Friend WithEvents lblDeletedField As System.Windows.Forms.Label
    Friend WithEvents lblInstructions As Filer_2012.InfoPane
    Friend WithEvents HelpButton1 As Filer_2012.HelpButton
    Friend WithEvents optAppend As Filer_2012.SSRadioButton
    Friend WithEvents optDelete As Filer_2012.SSRadioButton
    Friend WithEvents btnOK As Filer_2012.SSButton
    Friend WithEvents lblAction As Filer_2012.SSPreferencesSection
End Class
