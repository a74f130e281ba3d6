<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTemplateManager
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
        Me.lblTemplates = New System.Windows.Forms.Label
        Me.btnClose = New Filer_2012.SSButton
        Me.btnOK = New Filer_2012.SSButton
        Me.btnUpdateGlobal = New Filer_2012.SSButton
        Me.btnDuplicate = New Filer_2012.SSButton
        Me.btnDelete = New Filer_2012.SSButton
        Me.btnRename = New Filer_2012.SSButton
        Me.btnNew = New Filer_2012.SSButton
        Me.btnEdit = New Filer_2012.SSButton
        Me.HelpButton1 = New Filer_2012.HelpButton
        Me.lstTemplates = New Filer_2012.TemplateButtonList
        Me.flFields = New Filer_2012.PropertyList
        Me.SuspendLayout()
        '
        'lblTemplates
        '
        Me.lblTemplates.AutoSize = True
        Me.lblTemplates.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplates.Location = New System.Drawing.Point(9, 11)
        Me.lblTemplates.Name = "lblTemplates"
        Me.lblTemplates.Size = New System.Drawing.Size(66, 15)
        Me.lblTemplates.TabIndex = 0
        Me.lblTemplates.Text = "Templates"
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnClose.IsDefault = False
        Me.btnClose.Location = New System.Drawing.Point(352, 460)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 27)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnOK.IsDefault = False
        Me.btnOK.Location = New System.Drawing.Point(352, 427)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 27)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'btnUpdateGlobal
        '
        Me.btnUpdateGlobal.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnUpdateGlobal.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnUpdateGlobal.IsDefault = False
        Me.btnUpdateGlobal.Location = New System.Drawing.Point(352, 208)
        Me.btnUpdateGlobal.Name = "btnUpdateGlobal"
        Me.btnUpdateGlobal.Size = New System.Drawing.Size(100, 74)
        Me.btnUpdateGlobal.TabIndex = 6
        Me.btnUpdateGlobal.Text = "Update Global Template to Match Local Template"
        '
        'btnDuplicate
        '
        Me.btnDuplicate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnDuplicate.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnDuplicate.IsDefault = False
        Me.btnDuplicate.Location = New System.Drawing.Point(352, 162)
        Me.btnDuplicate.Name = "btnDuplicate"
        Me.btnDuplicate.Size = New System.Drawing.Size(100, 27)
        Me.btnDuplicate.TabIndex = 5
        Me.btnDuplicate.Text = "Duplicate"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnDelete.IsDefault = False
        Me.btnDelete.Location = New System.Drawing.Point(352, 129)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(100, 27)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "Delete..."
        '
        'btnRename
        '
        Me.btnRename.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRename.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnRename.IsDefault = False
        Me.btnRename.Location = New System.Drawing.Point(352, 96)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(100, 27)
        Me.btnRename.TabIndex = 4
        Me.btnRename.Text = "Rename..."
        '
        'btnNew
        '
        Me.btnNew.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnNew.IsDefault = False
        Me.btnNew.Location = New System.Drawing.Point(352, 63)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(100, 27)
        Me.btnNew.TabIndex = 3
        Me.btnNew.Text = "New..."
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.btnEdit.IsDefault = False
        Me.btnEdit.Location = New System.Drawing.Point(352, 30)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(100, 27)
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Text = "Edit..."
        '
        'HelpButton1
        '
        Me.HelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.HelpButton1.Location = New System.Drawing.Point(444, 2)
        Me.HelpButton1.Name = "HelpButton1"
        Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
        Me.HelpButton1.TabIndex = 9
        '
        'lstTemplates
        '
        Me.lstTemplates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstTemplates.ButtonBorderStyle = Filer_2012.TextButton.TextButtonBorderStyle.BottomOnly
        Me.lstTemplates.ButtonFaceColor = System.Drawing.SystemColors.ButtonFace
        Me.lstTemplates.ButtonFaceColor2 = System.Drawing.Color.LightGray
        Me.lstTemplates.ButtonSelectedFaceColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lstTemplates.ButtonSelectedFaceColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.lstTemplates.ButtonStyle = Filer_2012.TextButton.TextButtonStyle.Gradient
        Me.lstTemplates.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lstTemplates.Location = New System.Drawing.Point(12, 30)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.SelectedIndex = 0
        Me.lstTemplates.Size = New System.Drawing.Size(327, 457)
        Me.lstTemplates.SpaceBetweenButtons = 0
        Me.lstTemplates.TabIndex = 1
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
        'frmTemplateManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 499)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnUpdateGlobal)
        Me.Controls.Add(Me.btnDuplicate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.HelpButton1)
        Me.Controls.Add(Me.lstTemplates)
        Me.Controls.Add(Me.lblTemplates)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(480, 363)
        Me.Name = "frmTemplateManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Template Manager"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents flFields As Filer_2012.PropertyList
    Friend WithEvents lblTemplates As System.Windows.Forms.Label
    Friend WithEvents lstTemplates As Filer_2012.TemplateButtonList
    Friend WithEvents HelpButton1 As Filer_2012.HelpButton
    Friend WithEvents btnEdit As Filer_2012.SSButton
    Friend WithEvents btnNew As Filer_2012.SSButton
    Friend WithEvents btnRename As Filer_2012.SSButton
    Friend WithEvents btnDelete As Filer_2012.SSButton
    Friend WithEvents btnUpdateGlobal As Filer_2012.SSButton
    Friend WithEvents btnOK As Filer_2012.SSButton
    Friend WithEvents btnClose As Filer_2012.SSButton
    Friend WithEvents btnDuplicate As Filer_2012.SSButton
End Class
