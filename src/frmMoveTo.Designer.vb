<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMoveTo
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
        Me.treeList = New System.Windows.Forms.TreeView
        Me.LblNote = New System.Windows.Forms.Label
        Me.HelpButton1 = New HelpButton
        Me.btnOK = New SSButton
        Me.btnCancel = New SSButton
        Me.SuspendLayout()
        '
        'treeList
        '
        Me.treeList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treeList.Location = New System.Drawing.Point(10, 37)
        Me.treeList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.treeList.Name = "treeList"
        Me.treeList.Size = New System.Drawing.Size(564, 450)
        Me.treeList.TabIndex = 1
        '
        'LblNote
        '
        Me.LblNote.AutoSize = True
        Me.LblNote.Location = New System.Drawing.Point(12, 9)
        Me.LblNote.Name = "LblNote"
        Me.LblNote.Size = New System.Drawing.Size(478, 16)
        Me.LblNote.TabIndex = 0
        Me.LblNote.Text = "Note: The item you are copying will become a 'child' of the destination you selec" & _
            "t."
        '
        'HelpButton1
        '
        Me.HelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton1.ButtonState = Filer_2012.HelpButton.tbButtonStates.tbButtonNormal
        Me.HelpButton1.Location = New System.Drawing.Point(661, 2)
        Me.HelpButton1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HelpButton1.Name = "HelpButton1"
        Me.HelpButton1.Size = New System.Drawing.Size(18, 18)
        Me.HelpButton1.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.IsDefault = True
        Me.btnOK.Location = New System.Drawing.Point(588, 427)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 27)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.IsDefault = False
        Me.btnCancel.Location = New System.Drawing.Point(588, 460)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'frmMoveTo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(680, 502)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.HelpButton1)
        Me.Controls.Add(Me.LblNote)
        Me.Controls.Add(Me.treeList)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(200, 200)
        Me.Name = "frmMoveTo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choose Destination"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents treeList As System.Windows.Forms.TreeView
    Friend WithEvents LblNote As System.Windows.Forms.Label
    Friend WithEvents HelpButton1 As HelpButton
    Friend WithEvents btnOK As SSButton
    Friend WithEvents btnCancel As SSButton
End Class
