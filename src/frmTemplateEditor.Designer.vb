<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTemplateEditor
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
        Me.lblFields = New System.Windows.Forms.Label
        Me.lblProperties = New System.Windows.Forms.Label
        Me.lstFields = New Filer_2012.FieldButtonList
        Me.lstProperties = New Filer_2012.PropertyList
        Me.flFields = New Filer_2012.PropertyList
        Me.HelpButton1 = New Filer_2012.HelpButton
        Me.btnNew = New Filer_2012.SSButton
        Me.btnOK = New Filer_2012.SSButton
        Me.btnMoveFieldDown = New Filer_2012.SSButton
        Me.btnMoveFieldUp = New Filer_2012.SSButton
        Me.btnChooseDefault = New Filer_2012.SSButton
        Me.btnRename = New Filer_2012.SSButton
        Me.btnDelete = New Filer_2012.SSButton
        Me.SuspendLayout()
        '
        'lblFields
        '
        Me.lblFields.AutoSize = True
        Me.lblFields.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFields.Location = New System.Drawing.Point(9, 11)
        Me.lblFields.Name = "lblFields"
        Me.lblFields.Size = New System.Drawing.Size(40, 15)
        Me.lblFields.TabIndex = 2
        Me.lblFields.Text = "Fields"
        '
        'lblProperties
        '
        Me.lblProperties.AutoSize = True
        Me.lblProperties.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProperties.Location = New System.Drawing.Point(166, 9)
        Me.lblProperties.Name = "lblProperties"
        Me.lblProperties.Size = New System.Drawing.Size(67, 15)
        Me.lblProperties.TabIndex = 0
        Me.lblProperties.Text = "Properties"
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFields.ButtonBorderStyle = TextButton.TextButtonBorderStyle.BottomOnly
        Me.lstFields.ButtonFaceColor = System.Drawing.SystemColors.ButtonFace
        Me.lstFields.ButtonFaceColor2 = System.Drawing.Color.LightGray
        Me.lstFields.ButtonSelectedFaceColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lstFields.ButtonSelectedFaceColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.lstFields.ButtonStyle = TextButton.TextButtonStyle.Gradient
        Me.lstFields.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lstFields.Location = New System.Drawing.Point(12, 30)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.SelectedIndex = 0
        Me.lstFields.Size = New System.Drawing.Size(151, 519)
        Me.lstFields.SpaceBetweenButtons = 0
        Me.lstFields.TabIndex = 3
        '
        'lstProperties
        '
        Me.lstProperties.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstProperties.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstProperties.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lstProperties.Location = New System.Drawing.Point(169, 30)
        Me.lstProperties.Name = "lstProperties"
        Me.lstProperties.Size = New System.Drawing.Size(367, 519)
        Me.lstProperties.TabIndex = 1
        '
        'flFields
        '
        Me.flFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flFields.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.flFields.Location = New System.Drawing.Point(0, 0)
        Me.flFields.Name = "flFields"
        Me.flFields.Size = New System.Drawing.Size(489, 432)
        Me.flFields.TabIndex = 0
        '
        'HelpButton1
        '
        Me.HelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.HelpButton1.Location = New System.Drawing.Point(642, 2)
        Me.HelpButton1.Name = "HelpButton1"
        Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
        Me.HelpButton1.TabIndex = 11
        '
        'btnNew
        '
        Me.btnNew.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnNew.IsDefault = False
        Me.btnNew.Location = New System.Drawing.Point(550, 30)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(100, 27)
        Me.btnNew.TabIndex = 12
        Me.btnNew.Text = "&New Field..."
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnOK.IsDefault = False
        Me.btnOK.Location = New System.Drawing.Point(550, 522)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 27)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "Close"
        '
        'btnMoveFieldDown
        '
        Me.btnMoveFieldDown.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMoveFieldDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnMoveFieldDown.IsDefault = False
        Me.btnMoveFieldDown.Location = New System.Drawing.Point(550, 242)
        Me.btnMoveFieldDown.Name = "btnMoveFieldDown"
        Me.btnMoveFieldDown.Size = New System.Drawing.Size(100, 27)
        Me.btnMoveFieldDown.TabIndex = 14
        Me.btnMoveFieldDown.Text = "Move &Down"
        '
        'btnMoveFieldUp
        '
        Me.btnMoveFieldUp.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMoveFieldUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnMoveFieldUp.IsDefault = False
        Me.btnMoveFieldUp.Location = New System.Drawing.Point(550, 209)
        Me.btnMoveFieldUp.Name = "btnMoveFieldUp"
        Me.btnMoveFieldUp.Size = New System.Drawing.Size(100, 27)
        Me.btnMoveFieldUp.TabIndex = 15
        Me.btnMoveFieldUp.Text = "Move &Up"
        '
        'btnChooseDefault
        '
        Me.btnChooseDefault.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnChooseDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnChooseDefault.IsDefault = False
        Me.btnChooseDefault.Location = New System.Drawing.Point(550, 146)
        Me.btnChooseDefault.Name = "btnChooseDefault"
        Me.btnChooseDefault.Size = New System.Drawing.Size(100, 43)
        Me.btnChooseDefault.TabIndex = 16
        Me.btnChooseDefault.Text = "Choose Default Field..."
        '
        'btnRename
        '
        Me.btnRename.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRename.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnRename.IsDefault = False
        Me.btnRename.Location = New System.Drawing.Point(550, 96)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(100, 27)
        Me.btnRename.TabIndex = 17
        Me.btnRename.Text = "&Rename Field..."
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnDelete.IsDefault = False
        Me.btnDelete.Location = New System.Drawing.Point(550, 63)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(100, 27)
        Me.btnDelete.TabIndex = 18
        Me.btnDelete.Text = "&Delete Field..."
        '
        'frmTemplateEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 561)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnChooseDefault)
        Me.Controls.Add(Me.btnMoveFieldUp)
        Me.Controls.Add(Me.btnMoveFieldDown)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.HelpButton1)
        Me.Controls.Add(Me.lstFields)
        Me.Controls.Add(Me.lblProperties)
        Me.Controls.Add(Me.lblFields)
        Me.Controls.Add(Me.lstProperties)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(678, 400)
        Me.Name = "frmTemplateEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Property Editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents flFields As Filer_2012.PropertyList
    Friend WithEvents lstProperties As Filer_2012.PropertyList
    Friend WithEvents lblFields As System.Windows.Forms.Label
    Friend WithEvents lblProperties As System.Windows.Forms.Label
    Friend WithEvents lstFields As Filer_2012.FieldButtonList
    Friend WithEvents HelpButton1 As Filer_2012.HelpButton
    Friend WithEvents btnNew As Filer_2012.SSButton
    Friend WithEvents btnOK As Filer_2012.SSButton
    Friend WithEvents btnMoveFieldDown As Filer_2012.SSButton
    Friend WithEvents btnMoveFieldUp As Filer_2012.SSButton
    Friend WithEvents btnChooseDefault As Filer_2012.SSButton
    Friend WithEvents btnRename As Filer_2012.SSButton
    Friend WithEvents btnDelete As Filer_2012.SSButton
End Class
