<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseDefaultField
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChooseDefaultField))
        Me.infoMustHaveDefaultField = New Filer_2012.InfoPane
        Me.lstFields = New Filer_2012.TextButtonList
        Me.HelpButton1 = New Filer_2012.HelpButton
        Me.btnOK = New Filer_2012.SSButton
        Me.SuspendLayout()
        '
        'infoMustHaveDefaultField
        '
        Me.infoMustHaveDefaultField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.infoMustHaveDefaultField.FaceColor = System.Drawing.SystemColors.Info
        Me.infoMustHaveDefaultField.InfoText = resources.GetString("infoMustHaveDefaultField.InfoText")
        Me.infoMustHaveDefaultField.Location = New System.Drawing.Point(277, 25)
        Me.infoMustHaveDefaultField.Name = "infoMustHaveDefaultField"
        Me.infoMustHaveDefaultField.Size = New System.Drawing.Size(380, 82)
        Me.infoMustHaveDefaultField.TabIndex = 1
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFields.ButtonBorderStyle = Filer_2012.TextButton.TextButtonBorderStyle.BottomOnly
        Me.lstFields.ButtonFaceColor = System.Drawing.SystemColors.ButtonFace
        Me.lstFields.ButtonFaceColor2 = System.Drawing.Color.LightGray
        Me.lstFields.ButtonSelectedFaceColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lstFields.ButtonSelectedFaceColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.lstFields.ButtonStyle = Filer_2012.TextButton.TextButtonStyle.Gradient
        Me.lstFields.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lstFields.Location = New System.Drawing.Point(0, 0)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.SelectedIndex = 0
        Me.lstFields.Size = New System.Drawing.Size(265, 326)
        Me.lstFields.SpaceBetweenButtons = 0
        Me.lstFields.TabIndex = 0
        '
        'HelpButton1
        '
        Me.HelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.HelpButton1.Location = New System.Drawing.Point(650, 2)
        Me.HelpButton1.Name = "HelpButton1"
        Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
        Me.HelpButton1.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(570, 287)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 27)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'frmChooseDefaultField
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 326)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.HelpButton1)
        Me.Controls.Add(Me.infoMustHaveDefaultField)
        Me.Controls.Add(Me.lstFields)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChooseDefaultField"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmChooseDefaultField"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstFields As Filer_2012.TextButtonList
    Friend WithEvents infoMustHaveDefaultField As Filer_2012.InfoPane
    Friend WithEvents HelpButton1 As Filer_2012.HelpButton
    Friend WithEvents btnOK As Filer_2012.SSButton

End Class
